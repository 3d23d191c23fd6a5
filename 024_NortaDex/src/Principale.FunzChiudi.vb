' Finishes or abandons the interactive drawing and editing commands of the main form. FunzChiudi
' reads the active command in f_funatt together with the input gathered for it (clicked points in
' f_pun, selected pairs in f_ipunistr and f_ipuninte, the picked index f_i0), applies it to the
' shared gp_ arrays and redraws. Many editing commands call FunzAvvia with the same command and
' exit, so the user stays in that mode while there is still something to edit. Every other path
' reaches a common tail that sets f_funatt to Nessuna, restores the norm text in the status bar
' and redraws. FunzAnnulla drops the command without touching the data and unchecks the command
' toggles.
Imports MideVan

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the pending command; a branch that exits early (re-arm, cancel or load dialog) skips
    ''' the common reset at the end, so it must leave the form in a usable state itself.
    ''' </summary>
    Private Sub FunzChiudi()
        ' Cleared before the branch is chosen, so even branches that exit early leave the
        ' key-point trap reset.
        m_minicad.CadTrappolaPuntoChiave = G2dPunto.Zero
        Select Case f_funatt
            Case NumeroFunzione.DisegnaStratoPolilinea
                ' Builds one polygon vertex per clicked point, in click order.
                Dim pol As New G2dPoligono(f_pun.Numero)
                For i As Integer = 0 To f_pun.Numero - 1
                    pol.Vertice(i) = f_pun.Punto(i)
                Next
                ' A rejected layer cancels the whole command through FunzAnnulla, which does its
                ' own status reset and unchecks Polilinea.
                If AggiungiStrato(pol, True) = False Then
                    FunzAnnulla()
                    Exit Sub
                End If
                CadDisegnaTutto(False)
                Polilinea.Checked = False

            Case NumeroFunzione.AggiungiPuntoForbice
                ' AndAlso keeps AggiungiPuntoStrati from being called unless exactly one point was
                ' clicked; the empty Then branch means success needs no further action.
                If f_pun.Numero = 1 AndAlso
                    AggiungiPuntoStrati(f_pun.Punto(0).x, f_pun.Punto(0).y) Then
                Else
                    MessageBox.Show("Punto non selezionato correttamente", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                CadDisegnaTutto(False)
                ' While layers exist the cut command is restarted, so Taglia is unchecked only
                ' when none remain.
                If gp_numstra > 0 Then
                    FunzAvvia(NumeroFunzione.AggiungiPuntoForbice)
                    Exit Sub
                End If
                Taglia.Checked = False

            Case NumeroFunzione.SpostaPunto
                ' And binds tighter than OrElse, so this fails when neither a layer vertex nor an
                ' intervention vertex was picked, or when the click count is not two (start point
                ' plus destination).
                If (f_ipunistr.Numero <= 0) AndAlso (f_ipuninte.Numero <= 0) OrElse f_pun.Numero <> 2 Then
                    MessageBox.Show("Punto non selezionato correttamente", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' Layer vertices take precedence; intervention vertices are moved only when no
                    ' layer vertex was selected.
                    If f_ipunistr.Numero > 0 Then
                        For i As Integer = 0 To f_ipunistr.Numero - 1
                            ' Ele1 is the point index and Ele2 the layer index; every selected
                            ' pair gets the same destination, so a vertex shared by several layers
                            ' moves as one.
                            gp_xistra(f_ipunistr(i).Ele1, f_ipunistr(i).Ele2) = f_pun.Punto(1).x
                            gp_yistra(f_ipunistr(i).Ele1, f_ipunistr(i).Ele2) = f_pun.Punto(1).y
                        Next
                        Dim icb As Integer = 0
                        ' Moving a vertex can make points coincide; after CancellaPuntiUguali a
                        ' layer with fewer than 3 points is removed, and icb advances only when
                        ' the layer is kept, so the same index is checked again after a removal.
                        Do While icb < gp_numstra
                            CancellaPuntiUguali(icb)
                            If gp_punstr(icb) < 3 Then
                                EliminaStrato(icb)
                            Else
                                icb += 1
                            End If
                        Loop
                    ElseIf f_ipuninte.Numero > 0 Then
                        ' Only the first intervention entry is moved; Ele1 picks the array family
                        ' (0 gp_xmur, 1 gp_xgra, 2 gp_xtir, 3 gp_xter, 4 gp_xpal) and Ele2 the
                        ' index in it, and any other Ele1 changes nothing.
                        Select Case f_ipuninte(0).Ele1
                            Case 0
                                gp_xmur(f_ipuninte(0).Ele2) = f_pun.Punto(1).x
                                gp_ymur(f_ipuninte(0).Ele2) = f_pun.Punto(1).y
                            Case 1
                                gp_xgra(f_ipuninte(0).Ele2) = f_pun.Punto(1).x
                                gp_ygra(f_ipuninte(0).Ele2) = f_pun.Punto(1).y
                            Case 2
                                gp_xtir(f_ipuninte(0).Ele2) = f_pun.Punto(1).x
                                gp_ytir(f_ipuninte(0).Ele2) = f_pun.Punto(1).y
                            Case 3
                                gp_xter(f_ipuninte(0).Ele2) = f_pun.Punto(1).x
                                gp_yter(f_ipuninte(0).Ele2) = f_pun.Punto(1).y
                            Case 4
                                gp_xpal(f_ipuninte(0).Ele2) = f_pun.Punto(1).x
                                gp_ypal(f_ipuninte(0).Ele2) = f_pun.Punto(1).y
                        End Select
                    End If
                End If
                ' Trapping is re-enabled on every editable level even after the error message, so
                ' the next pick can snap to any of them.
                m_minicad.CadLivelli.StatoIntrappolabile("Strati") = True
                m_minicad.CadLivelli.StatoIntrappolabile("Muri") = True
                m_minicad.CadLivelli.StatoIntrappolabile("Paratie") = True
                m_minicad.CadLivelli.StatoIntrappolabile("Tiranti") = True
                m_minicad.CadLivelli.StatoIntrappolabile("Terre") = True
                m_minicad.CadLivelli.StatoIntrappolabile("Gradoni") = True
                CadDisegnaTutto(False)
                ' Re-arms the move command while layers remain; otherwise the toggle is cleared
                ' and the tail ends the command.
                If gp_numstra > 0 Then
                    FunzAvvia(NumeroFunzione.SpostaPunto)
                    Exit Sub
                End If
                SpostaPunto.Checked = False

            Case NumeroFunzione.EliminaPunto
                Dim istr As Integer
                Dim cancella As Boolean
                Dim icb, is1, i As Integer
                Dim ct As GenCoppiaStr(Of Integer, Integer)
                icb = gp_numstra - 1
                While icb >= 0
                    istr = icb
                    cancella = False
                    ' Only the first selection entry matching this layer is used (Exit For), so at
                    ' most one point per layer is removed in a pass.
                    For is1 = 0 To f_ipunistr.Numero - 1
                        ct = f_ipunistr(is1)
                        If ct.Ele2 = istr Then
                            ' A layer keeps at least 3 points: with more than 3 it loses the
                            ' point, with 3 or fewer the whole layer is deleted instead.
                            If gp_punstr(istr) > 3 Then
                                EliminaPuntoStrato(f_ipunistr(is1).Ele2, f_ipunistr(is1).Ele1)
                            Else
                                EliminaStrato(f_ipunistr(is1).Ele2)
                                cancella = True
                            End If
                            Exit For
                        End If
                    Next
                    ' Layers are visited from the last one down, so removing a layer shifts only
                    ' layers that were already visited.
                    icb = icb - 1
                End While
                CadDisegnaTutto(False)
                If gp_numstra > 0 Then
                    FunzAvvia(NumeroFunzione.EliminaPunto)
                    Exit Sub
                End If
                EliminaPunto.Checked = False

            Case NumeroFunzione.EliminaStrati
                ' A negative f_i0 means no layer was picked, so nothing is deleted but the command
                ' is still re-armed while layers exist.
                If f_i0 >= 0 Then
                    EliminaStrato(f_i0)
                    CadDisegnaTutto(False)
                End If
                If gp_numstra > 0 Then
                    FunzAvvia(NumeroFunzione.EliminaStrati)
                    Exit Sub
                End If
                EliminaStrati.Checked = False

            Case NumeroFunzione.DisegnaSegmentoTangente
                ' The clicked points become the tangent segment polyline, gp_segnum points long.
                gp_segnum = f_pun.Numero
                For i As Integer = 0 To f_pun.Numero - 1
                    gp_segmex(i) = f_pun.Punto(i).x
                    gp_segmey(i) = f_pun.Punto(i).y
                Next
                ' The command is closed and the status text restored before the modal dialog, so
                ' the form is idle while AnalisiGenerali is open.
                f_funatt = NumeroFunzione.Nessuna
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

                Dim frm As New AnalisiGenerali
                ' Set before the dialog so the analysis settings see that a tangent segment has
                ' been drawn.
                gp_segmtg = True
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    ' Surfaces are generated here only for the circular type; other choices just
                    ' close the command after the dialog.
                    If gp_suprot = SuperficiRottura.circolare Then
                        m_minicad.CadSospendiDisegno = True
                        DisegnaMagliaCentri(m_minicad, True)
                        m_minicad.CadLivelli.Attiva("Superfici")
                        ' Empties the Superfici level before the new circles are drawn into it.
                        m_minicad.CadSvuotaLivelloAttivo()

                        ' PuntiCerchi runs once per centre index from 0 to gp_ncentri - 1 on
                        ' parallel threads; drawing and the surface count follow in a plain loop
                        ' on the UI thread.
                        Parallel.For(0, gp_ncentri, AddressOf PuntiCerchi)

                        For i As Integer = 0 To gp_ncentri - 1
                            DisegnaCerchi(m_minicad, i)
                            gp_nsuptot = gp_nsuptot + gp_numsup(i)
                        Next
                        DisegnaSegmentoTangente(m_minicad)
                        m_minicad.CadSospendiDisegno = False
                        ' Chooses singular, plural or none wording; e.g. 12 surfaces on 4 centres
                        ' gives the plural message.
                        If gp_nsuptot > 1 Then
                            MessageBox.Show("Sono state generate " & gp_nsuptot & " superfici di scivolamento." & vbCrLf & "Il numero di centri è pari a " & gp_ncentri & ".", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf gp_nsuptot = 1 Then
                            MessageBox.Show("E' stata generata 1 superficie di scivolamento." & vbCrLf & "Il numero di centri è pari a " & gp_ncentri & ".", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf gp_nsuptot = 0 Then
                            MessageBox.Show("Non sono state generate superfici di scivolamento." & vbCrLf & "Il numero di centri è pari a " & gp_ncentri & ".", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Case NumeroFunzione.DisegnaRaggio

                ' With a click count other than one the branch does nothing and the tail closes
                ' the command.
                If f_pun.Numero = 1 Then
                    Dim raggio0, raggio1 As Double
                    Dim ist As Integer
                    ist = TrovaCentroVicino(f_pun.Punto(0).x, f_pun.Punto(0).y)
                    m_minicad.CadSospendiDisegno = True
                    DisegnaCentro(m_minicad, ist, Color.Black)
                    DisegnaRaggi(m_minicad, ist)
                    m_minicad.CadSospendiDisegno = False
                    ' Safety factors are shown only after a calculation; the centre and its radii
                    ' are drawn either way.
                    If gp_calces = True Then

                        ' The factor array is chosen by gp_metodo; row 0 is the first surface of
                        ' centre ist and row gp_numsup(ist) - 1 the last one.
                        If gp_metodo = MetodiStrisce.fellenius Then
                            raggio0 = gp_fsfellen(0, ist)
                            raggio1 = gp_fsfellen(gp_numsup(ist) - 1, ist)
                        End If

                        If gp_metodo = MetodiStrisce.bishop Then
                            raggio0 = gp_fsbishop(0, ist)
                            raggio1 = gp_fsbishop(gp_numsup(ist) - 1, ist)
                        End If

                        If gp_metodo = MetodiStrisce.janbusem Then
                            raggio0 = gp_fsjanbus(0, ist)
                            raggio1 = gp_fsjanbus(gp_numsup(ist) - 1, ist)
                        End If

                        If gp_metodo = MetodiStrisce.janbucom Then
                            raggio0 = gp_fsjanbuc(0, ist)
                            raggio1 = gp_fsjanbuc(gp_numsup(ist) - 1, ist)
                        End If

                        If gp_metodo = MetodiStrisce.morgprice Then
                            raggio0 = gp_fsmorpri(0, ist)
                            raggio1 = gp_fsmorpri(gp_numsup(ist) - 1, ist)
                        End If

                        If gp_metodo = MetodiStrisce.spencer Then
                            raggio0 = gp_fsspence(0, ist)
                            raggio1 = gp_fsspence(gp_numsup(ist) - 1, ist)
                        End If

                        If gp_metodo = MetodiStrisce.sarma Then
                            raggio0 = gp_fssarma(0, ist)
                            raggio1 = gp_fssarma(gp_numsup(ist) - 1, ist)
                        End If

                        ' The radius is multiplied by 100 for the cm label, so a stored 2.5 prints
                        ' as r = 250 cm.
                        Dim st As String = String.Format("FS sup 1= {0:N3}, r = {1:N0} cm", raggio0, gp_ragsup(0, ist) * 1.0E+02)
                        sb_pan2.Text = st
                        ' With a single surface for the centre only panel 2 is filled and panel 3
                        ' is cleared.
                        If gp_numsup(ist) > 1 Then
                            st = String.Format("FS sup 2= {0:N3}, r = {1:N0} cm", raggio1, gp_ragsup(gp_numsup(ist) - 1, ist) * 1.0E+02)
                            sb_pan3.Text = st
                        Else
                            sb_pan3.Text = ""
                        End If
                    End If

                    ' The command is re-armed after every valid click, so the user can inspect
                    ' centre after centre.
                    FunzAvvia(NumeroFunzione.DisegnaRaggio)
                    Exit Sub
                End If
            Case NumeroFunzione.DisegnaCarico
                ' Positions are taken from the clicks only when gp_inserx of the selected load is
                ' 1; otherwise the branch is skipped and the tail closes the command.
                If gp_inserx(gp_carsel) = 1 Then
                    gp_xinizi(gp_carsel) = f_pun.Punto(0).x
                    gp_yinizi(gp_carsel) = f_pun.Punto(0).y
                    ' Type 1 loads use the second click as the end; type 0 loads collapse to the
                    ' first click.
                    If gp_tipcar(gp_carsel) = 1 Then
                        gp_xfinal(gp_carsel) = f_pun.Punto(1).x
                        gp_yfinal(gp_carsel) = f_pun.Punto(1).y
                    ElseIf gp_tipcar(gp_carsel) = 0 Then
                        gp_xfinal(gp_carsel) = gp_xinizi(gp_carsel)
                        gp_yfinal(gp_carsel) = gp_yinizi(gp_carsel)
                    End If
                    CadDisegnaTutto(False)
                    ' Orders the ends by x so the start lies left of the end; clicks at x 30 then
                    ' x 10 are stored as start 10, end 30, with their y values swapped too.
                    If gp_xinizi(gp_carsel) > gp_xfinal(gp_carsel) Then
                        Dim xfin As Double
                        Dim yfin As Double
                        xfin = gp_xfinal(gp_carsel)
                        yfin = gp_yfinal(gp_carsel)
                        gp_xfinal(gp_carsel) = gp_xinizi(gp_carsel)
                        gp_yfinal(gp_carsel) = gp_yinizi(gp_carsel)
                        gp_xinizi(gp_carsel) = xfin
                        gp_yinizi(gp_carsel) = yfin
                    End If
                    f_funatt = NumeroFunzione.Nessuna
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
                    m_minicad.CadFormRidisegna()
                    Dim frm As New Carichi
                    ' The dialog gets this form through m_prc.
                    frm.m_prc = Me
                    frm.ShowDialog(Me)
                    If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                        CadDisegnaTutto(False)
                    End If
                    ' Retry re-arms load placement only if the load is still set to take its
                    ' position from clicks.
                    If frm.DialogResult = Windows.Forms.DialogResult.Retry Then
                        If gp_inserx(gp_carsel) = 1 Then
                            FunzAvvia(NumeroFunzione.DisegnaCarico)
                        End If
                    End If
                    ' Exits in every case, since this branch already reset the command, status
                    ' text and drawing.
                    Exit Sub
                End If
            Case NumeroFunzione.CancellaCarico
                EliminaTipoCarico(f_i0)
                CadDisegnaTutto(False)
                ' When the last load is deleted a default load 0 is recreated with fixed values,
                ' so at least one load always exists; the command then ends through the tail.
                If gp_numcar = 0 Then
                    gp_numcar = 1
                    gp_caratt(0) = False
                    gp_nomcar(0) = "Carico 1"
                    gp_colcar(0) = Color.Coral
                    gp_tipcar(0) = 1
                    gp_durcar(0) = DurataCarico.permanente
                    gp_xinizi(0) = 1.0E+01
                    gp_xfinal(0) = 2.0E+01
                    gp_qinizi(0) = 1.0
                    gp_qfinal(0) = 1.2
                    gp_inserx(0) = 1
                    gp_insery(0) = 0
                    gp_yinizi(0) = 50.0
                    gp_yfinal(0) = 50.0
                    gp_dircar(0) = DirezCarico.normale
                    gp_inccar(0) = 30.0
                Else
                    FunzAvvia(NumeroFunzione.CancellaCarico)
                    Exit Sub
                End If
            Case NumeroFunzione.DisegnaFaldaPolilinea
                ' Same build as a layer polyline, but passed to AggiungiFalda, and no toggle is
                ' unchecked on success.
                Dim pol As New G2dPoligono(f_pun.Numero)
                For i As Integer = 0 To f_pun.Numero - 1
                    pol.Vertice(i) = f_pun.Punto(i)
                Next
                If AggiungiFalda(pol, True) = False Then
                    FunzAnnulla()
                    Exit Sub
                End If
                CadDisegnaTutto(False)

            Case NumeroFunzione.ZoomFinestra
                ' The two clicks are the opposite corners of the zoom window.
                ZoomFinestra(f_pun.Punto(0), f_pun.Punto(1))

            Case NumeroFunzione.MisuraDistanza
                ' Any exception, such as fewer than two clicked points, is reported as an invalid
                ' point count; the collected points are cleared only after a successful measure.
                Try
                    MisuraDistanza(f_pun.Punto(0), f_pun.Punto(1))
                    f_pun.Svuota()
                Catch ex As Exception
                    MessageBox.Show("Numero punti non valido.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try

            Case NumeroFunzione.CancellaIntervento
                ' gp_interv picks which kind of intervention f_i0 refers to.
                Select Case gp_interv
                    Case InsIntervento.tirante
                        CancellaTirante(f_i0)
                    Case InsIntervento.terrarinf
                        CancellaTerrarinf(f_i0)
                    Case InsIntervento.muro
                        CancellaMuro(f_i0)
                    Case InsIntervento.gradonatura
                        CancellaGradonatura(f_i0)
                    Case InsIntervento.palificata
                        CancellaPalificata(f_i0)
                End Select
                CadDisegnaTutto(False)
                ' Deletion stays armed while any of the tie, fill, wall or step counts is above
                ' zero.
                If gp_ntir > 0 Or gp_nter > 0 Or gp_nmur > 0 Or gp_ngra > 0 Then
                    FunzAvvia(NumeroFunzione.CancellaIntervento)
                    Exit Sub
                End If
            Case NumeroFunzione.CancellaRinterro
                ' Removes one backfill and ends the command without re-arming.
                CancellaRinterro(f_i0)
                CadDisegnaTutto(False)

            Case NumeroFunzione.DisegnaSuperficieGener
                ' The clicked points fill column 0 of the surface point arrays and gp_numpunt(0)
                ' holds their count.
                gp_numpunt(0) = f_pun.Numero
                For i As Integer = 0 To f_pun.Numero - 1
                    gp_xspunto(i, 0) = f_pun.Punto(i).x
                    gp_yspunto(i, 0) = f_pun.Punto(i).y
                Next
                f_funatt = NumeroFunzione.Nessuna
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
                ' Two dialogs run in sequence: SuperficieGen, then AnalisiGenerali at a fixed
                ' screen position; surfaces are built only if both return OK.
                Dim frms As New SuperficieGen
                If frms.ShowDialog(Me) = DialogResult.OK Then
                    Dim frm1 As New AnalisiGenerali
                    frm1.StartPosition = FormStartPosition.Manual
                    frm1.Location = New Point(100, 100)
                    Dim result = frm1.ShowDialog(Me)
                    If frm1.DialogResult = DialogResult.OK Then
                        m_minicad.CadSospendiDisegno = True
                        PuntiSuperficiGeneriche()
                        DisegnaSuperficiGenriche(m_minicad)
                        m_minicad.CadSospendiDisegno = False
                        If gp_nsuper > 1 Then
                            MessageBox.Show("Sono state generate " & gp_nsuper & " superfici di scivolamento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf gp_nsuper = 1 Then
                            MessageBox.Show("E' stata generata 1 superficie di scivolamento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf gp_nsuper = 0 Then
                            MessageBox.Show("Non sono state generate superfici di scivolamento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
        End Select

        ' Common tail for every branch that did not exit: ends the command and restores the norm
        ' text chosen by gp_norma.
        f_funatt = NumeroFunzione.Nessuna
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
        ' Drawing is suspended around the redraw so the form repaints once.
        m_minicad.CadSospendiDisegno = True
        m_minicad.CadFormRidisegna()
        m_minicad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' Abandons the command: resets the trap, command and status text like the tail of FunzChiudi
    ''' but changes no data, unchecks every command toggle and clears the FS text in panels 2 and 3.
    ''' </summary>
    Private Sub FunzAnnulla()
        m_minicad.CadTrappolaPuntoChiave = G2dPunto.Zero
        f_funatt = NumeroFunzione.Nessuna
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
        m_minicad.CadFormRidisegna()
        Polilinea.Checked = False
        Taglia.Checked = False
        SpostaPunto.Checked = False
        EliminaPunto.Checked = False
        EliminaStrati.Checked = False
        Vertici.Checked = False
        VisualizzaRaggi.Checked = False
        sb_pan2.Text = ""
        sb_pan3.Text = ""
    End Sub

End Class
