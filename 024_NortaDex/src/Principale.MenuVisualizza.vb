' Handles the View-menu and toolbar commands of the main form, redraws the drawing held in
' m_minicad, and keeps the undo snapshots. Several toolbar buttons simply forward to their
' menu-item twin, so both entry points share one code path. State is shared through gp_* globals.
' gp_cosdisegn records which view is on screen, so later option or method changes can rebuild that
' same view. gp_calces, gp_selez, gp_suprot and the surface counts decide which commands may run.
' Bulk redraws are wrapped in CadSospendiDisegno True/False pairs. The file also has helpers that
' append elements to parallel gp_* arrays, and snap handlers that all reapply the snap settings.
Imports MideVan
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The toolbar button only triggers a redraw. Its menu twin below flips this same button's
    ''' Checked flag first, so that flag is the one setting both paths share.
    ''' </summary>
    Private Sub NumeroVertici_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumeroVertici.Click
        CadDisegnaTutto(False)
    End Sub
    Private Sub NumeroVerticiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumeroVerticiToolStripMenuItem.Click
        ' Flipping the toolbar button instead of keeping a separate flag keeps the menu and the
        ' toolbar in step.
        NumeroVertici.Checked = Not NumeroVertici.Checked
        CadDisegnaTutto(False)
    End Sub
    Private Sub CoordVertici_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoordVertici.Click
        CadDisegnaTutto(False)
    End Sub
    ''' <summary>
    ''' Same pattern as vertex numbering: the menu item toggles the CoordVertici button's Checked
    ''' flag and then redraws everything.
    ''' </summary>
    Private Sub CoordinateVerticiToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoordinateVerticiToolStripMenuItem1.Click
        CoordVertici.Checked = Not CoordVertici.Checked
        CadDisegnaTutto(False)
    End Sub
    Private Sub NomeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NomeInfo.Click
        'Aggiorna la visualizzione delle info del progetto sul disegno
        'non essendo un oggetto grafico non esiste la regenerazione in CadDisegnaTutto
        CadDisegnaTutto(False)
    End Sub

    ''' <summary>
    ''' The menu item toggles the NomeInfo button's Checked flag before the redraw, as the other
    ''' display toggles do.
    ''' </summary>
    Private Sub NomeInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NomeInfoToolStripMenuItem.Click
        NomeInfo.Checked = Not NomeInfo.Checked
        'Aggiorna la visualizzione delle info del progetto sul disegno
        'non essendo un oggetto grafico non esiste la regenerazione in CadDisegnaTutto
        CadDisegnaTutto(False)
    End Sub
    Private Sub OrigineAssi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrigineAssi.Click
        CadDisegnaTutto(False)
    End Sub
    ''' <summary>
    ''' The axis-origin and axis-limit toggles below follow the same toggle-then-redraw pattern,
    ''' each on its own toolbar button.
    ''' </summary>
    Private Sub OrigineAssiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrigineAssiToolStripMenuItem.Click
        OrigineAssi.Checked = Not OrigineAssi.Checked
        CadDisegnaTutto(False)
    End Sub
    Private Sub AssiLimiti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssiLimiti.Click
        CadDisegnaTutto(False)
    End Sub
    Private Sub AssiLimitiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssiLimitiToolStripMenuItem.Click
        AssiLimiti.Checked = Not AssiLimiti.Checked
        CadDisegnaTutto(False)
    End Sub
    ''' <summary>
    ''' Opens the drawing-options dialog on the shared CAD instance. Only when it closes with OK is
    ''' the current view, as recorded in gp_cosdisegn, rebuilt so the new options show. On Cancel
    ''' nothing is redrawn.
    ''' </summary>
    Private Sub OpzioniDisegnoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniDisegnoToolStripMenuItem.Click
        Dim f As New OpzioniVisualizzazione
        f.Minicad = m_minicad
        f.ShowDialog(Me)
        If f.DialogResult = DialogResult.OK Then
            ' Coloured surfaces are recoloured with the filter applied, and plain surfaces are
            ' redrawn. Views not listed here, such as raggi, maglia or riassunto, are left
            ' untouched.
            If gp_cosdisegn = CosaDisegno.coloraefiltro Then
                SuperficiColorate(True) 'In presenza di fs già colorate
            ElseIf gp_cosdisegn = CosaDisegno.fsminimo And gp_calces Then
                FsMinimo()
            ElseIf gp_cosdisegn = CosaDisegno.superfici Then
                ' Drawing is suspended around DisegnaSuperfici so the many entities it adds are
                ' not repainted one at a time.
                m_minicad.CadSospendiDisegno = True
                DisegnaSuperfici(m_minicad)
                m_minicad.CadSospendiDisegno = False
            ElseIf gp_cosdisegn = CosaDisegno.strisce Then
                m_minicad.CadSospendiDisegno = True
                ' CadSvuotaLivelloAttivo empties whichever layer is active, so each layer is
                ' activated first. The Contiene check skips a layer that has not been created yet.
                If m_minicad.CadLivelli.Contiene("Strisce") Then
                    m_minicad.CadLivelli.Attiva("Strisce")
                    m_minicad.CadSvuotaLivelloAttivo()
                End If
                If m_minicad.CadLivelli.Contiene("Arco") Then
                    m_minicad.CadLivelli.Attiva("Arco")
                    m_minicad.CadSvuotaLivelloAttivo()
                End If
                m_minicad.CadSospendiDisegno = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the menu handler, so both share the OK check and the redraw logic.
    ''' </summary>
    Private Sub OpzioniDisegno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpzioniDisegno.Click
        OpzioniDisegnoToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' m_eventoff makes this handler ignore calls while a guarded redraw is under way. FunzAnnulla
    ''' cancels any running function before the global-parameters dialog opens.
    ''' </summary>
    Private Sub m_stru_opz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_stru_opz.Click
        If m_eventoff Then Exit Sub
        FunzAnnulla()
        Try
            g_dp.ApriGestioneParametriGlobali("NortaDex", Me, c_msg_box)
        Catch ex As Exception
            ' A failure in the parameters dialog is reported, but execution still continues to the
            ' redraw below.
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        ' The flag stays set during the redraw, so events it raises are ignored by handlers that
        ' test m_eventoff, such as cb_metodi_SelectedIndexChanged.
        m_eventoff = True
        CadDisegnaTutto(False)
        m_eventoff = False
    End Sub

    ''' <summary>
    ''' The count tested depends on the surface type: gp_nsuptot for circular surfaces, gp_nsuper
    ''' for generic ones. For example, circular with gp_nsuptot = 0 is refused even if gp_nsuper is
    ''' above 0.
    ''' </summary>
    Private Sub VisualizzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaToolStripMenuItem.Click
        If gp_nsuptot = 0 And gp_suprot = SuperficiRottura.circolare Then
            MessageBox.Show("Non sono state generale superfici di scorrimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If gp_nsuper = 0 And gp_suprot = SuperficiRottura.generica Then
            MessageBox.Show("Non sono state generale superfici di scorrimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim f As New VisualizzaStrisce
        ' gp_cosdisegn is set before the modal dialog opens and is not restored when it closes.
        gp_cosdisegn = CosaDisegno.strisce 'Così al cambiamento di G:c si ridisegna come occorre
        f.Minicad = m_minicad
        f.ShowDialog(Me)
        ' gp_selez becomes True whatever the dialog result. Caratteristiche and DiagrammaTensioni
        ' require this flag, and a method change in cb_metodi clears it.
        gp_selez = True 'Occorre perchè i campi selezione devono essere in comune tra gp filtro e principale
    End Sub

    Private Sub VisualizzaStrisce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaStrisce.Click
        VisualizzaToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub CaratteristicheToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaratteristicheToolStripMenuItem.Click
        ' Strip characteristics need a surface chosen in the strips dialog, which sets gp_selez.
        If Not gp_selez Then
            MessageBox.Show("Non è stata scelta la superficie di scorrimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        gp_datast = True 'Produce la riscansione delle strisce
        Dim f As New CarattStrisce
        f.Minicad = m_minicad
        f.ShowDialog(Me)
    End Sub
    Private Sub CaratteristicheStrisce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaratteristicheStrisce.Click
        CaratteristicheToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Uses the same surface-count guards as the strips command, then switches the view to plain
    ''' surfaces and draws them with painting suspended.
    ''' </summary>
    Private Sub SuperficiGenerateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuperficiGenerateToolStripMenuItem.Click
        If gp_nsuptot = 0 And gp_suprot = SuperficiRottura.circolare Then
            MessageBox.Show("Non sono state generate supefici di scivolamento", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If gp_nsuper = 0 And gp_suprot = SuperficiRottura.generica Then
            MessageBox.Show("Non sono state generate supefici di scivolamento", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        gp_cosdisegn = CosaDisegno.superfici 'Producedi normale cosa disegno abilita sgnaps_Click
        'per attivazione snap
        m_minicad.CadSospendiDisegno = True
        DisegnaSuperfici(m_minicad)
        m_minicad.CadSospendiDisegno = False
    End Sub
    Private Sub SuperficiGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuperficiGenerate.Click
        SuperficiGenerateToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Available only for circular surfaces that have been generated. On refusal VisualizzaRaggi is
    ''' unchecked, and on success it is checked explicitly, so the button shows whether the radius
    ''' function started.
    ''' </summary>
    Private Sub RaggiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaggiToolStripMenuItem.Click
        If gp_suprot = SuperficiRottura.generica Then
            MessageBox.Show("Funzione non disponibile per le" & vbCrLf & "superfici di forma generica", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            VisualizzaRaggi.Checked = False
            Exit Sub
        End If
        If gp_nsuptot = 0 And gp_suprot = SuperficiRottura.circolare Then
            MessageBox.Show("Non sono state generale superfici di scorrimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            VisualizzaRaggi.Checked = False
            Exit Sub
        End If
        VisualizzaRaggi.Checked = True
        m_minicad.CadSospendiDisegno = True
        ' FunzAvvia starts the interactive radius function; gp_cosdisegn is switched to raggi only
        ' after it has been started.
        FunzAvvia(NumeroFunzione.DisegnaRaggio)
        gp_cosdisegn = CosaDisegno.raggi
        m_minicad.CadSospendiDisegno = False
    End Sub
    Private Sub VisualizzaRaggi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaRaggi.Click
        RaggiToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The menu version always draws the centre grid with True and does not touch
    ''' VMagliaCentri.Checked, so the toolbar button can show a different state.
    ''' </summary>
    Private Sub MagliaCentriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MagliaCentriToolStripMenuItem.Click
        If gp_suprot = SuperficiRottura.generica Then
            MessageBox.Show("Funzione non disponibile per le" & vbCrLf & "superfici di forma generica", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If gp_nsuptot = 0 And gp_suprot = SuperficiRottura.circolare Then
            MessageBox.Show("Non sono state generale superfici di scorrimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        m_minicad.CadSospendiDisegno = True
        ModuloDisegni.DisegnaMagliaCentri(m_minicad, True)
        m_minicad.CadSospendiDisegno = False

    End Sub
    ''' <summary>
    ''' The toolbar version repeats the guards, unchecking itself on refusal, then passes its own
    ''' Checked state to DisegnaMagliaCentri.
    ''' </summary>
    Private Sub VMagliaCentri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VMagliaCentri.Click
        If gp_suprot = SuperficiRottura.generica Then
            MessageBox.Show("Funzione non disponibile per le" & vbCrLf & "superfici di forma generica", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            VMagliaCentri.Checked = False
            Exit Sub
        End If
        If gp_nsuptot = 0 And gp_suprot = SuperficiRottura.circolare Then
            MessageBox.Show("Non sono state generale superfici di scorrimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            VMagliaCentri.Checked = False
            Exit Sub
        End If
        If VMagliaCentri.Checked Then
            m_minicad.CadSospendiDisegno = True
            ModuloDisegni.DisegnaMagliaCentri(m_minicad, True)
            m_minicad.CadSospendiDisegno = False
        Else
            m_minicad.CadSospendiDisegno = True
            ModuloDisegni.DisegnaMagliaCentri(m_minicad, False)
            m_minicad.CadSospendiDisegno = False
        End If
    End Sub
    ''' <summary>
    ''' The summary dialog requires a completed calculation. The view is marked as riassunto before
    ''' the modal dialog opens.
    ''' </summary>
    Private Sub RiassuntoCalcoloToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiassuntoCalcoloToolStripMenuItem.Click
        If gp_calces Then
            Dim f As New Riassunto
            gp_cosdisegn = CosaDisegno.riassunto
            f.ShowDialog(Me)
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & "del fattore di sicurezza", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Duplicates the menu handler instead of forwarding, so any change must be made in both
    ''' places.
    ''' </summary>
    Private Sub Riassunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Riassunto.Click
        If gp_calces Then
            Dim f As New Riassunto
            gp_cosdisegn = CosaDisegno.riassunto
            f.ShowDialog(Me)
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & "del fattore di sicurezza", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Switches to the coloured-and-filtered view only after a calculation; without one, the
    ''' current view stays as it is.
    ''' </summary>
    Private Sub SuperficiFsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuperficiFsToolStripMenuItem.Click
        If gp_calces Then
            gp_cosdisegn = CosaDisegno.coloraefiltro
            SuperficiColorate(True)
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & "del fattore di sicurezza", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    Private Sub SuperficiFs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuperficiFs.Click
        SuperficiFsToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Draws the surfaces coloured for the current method gp_metodo, with filtering controlled by
    ''' filtok, then draws the colour scale. The scale receives 10 together with
    ''' CadLunghezzaRealeDaFoglio(10), which converts 10 sheet units to a real length.
    ''' </summary>
    Public Sub SuperficiColorate(ByVal filtok As Boolean)
        m_minicad.CadSospendiDisegno = True
        ModuloDisegni.DisegnaColoriSuperfici(m_minicad, gp_metodo, filtok)
        ModuloDisegni.DisegnaScalaColori(m_minicad, 10, m_minicad.CadLunghezzaRealeDaFoglio(10), gp_metodo)
        m_minicad.CadSospendiDisegno = False
    End Sub

    ''' <summary>
    ''' The unsupported surface types are checked before gp_calces, so an unsupported type gets its
    ''' own message even when no calculation has run.
    ''' </summary>
    Private Sub MappaFsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MappaFsToolStripMenuItem.Click
        If gp_suprot = SuperficiRottura.circolare And gp_supcir = SuperficiCircolari.perduepunti Then
            MessageBox.Show("Funzione non disponibile per le" & vbCrLf & "superfici circolari passanti per due punti", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If gp_suprot = SuperficiRottura.generica Then
            MessageBox.Show("Funzione non disponibile per le" & vbCrLf & "superfici di forma generica", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If gp_calces Then
            gp_cosdisegn = CosaDisegno.maglia
            ColoraMaglia()
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & "del fattore di sicurezza", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub MappaFs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MappaFs.Click
        MappaFsToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Draws the colour scale first and then colours the centre grid for gp_metodo. The cursor is
    ''' reset to the default while drawing is still suspended.
    ''' </summary>
    Public Sub ColoraMaglia()
        m_minicad.CadSospendiDisegno = True
        ModuloDisegni.DisegnaScalaColori(m_minicad, 10, m_minicad.CadLunghezzaRealeDaFoglio(10), gp_metodo)
        ModuloDisegni.ColoraMagliaCentri(m_minicad, gp_metodo)
        Cursor = Cursors.Default
        m_minicad.CadSospendiDisegno = False
    End Sub
    ''' <summary>
    ''' FiltroSup is modal. Only an OK result switches to the coloured-and-filtered view and
    ''' recolours with the filter applied.
    ''' </summary>
    Private Sub FiltroSuperficiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroSuperficiToolStripMenuItem.Click
        If gp_calces Then
            Dim f As New FiltroSup
            f.ShowDialog(Me)
            If f.DialogResult = Windows.Forms.DialogResult.OK Then
                gp_cosdisegn = CosaDisegno.coloraefiltro
                SuperficiColorate(True) 'Gp_filtok è nello stesso modulo dentro fil_ok c'è l'assegnazione
            End If
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & "del fattore di sicurezza", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    Private Sub FiltroSuperfici_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroSuperfici.Click
        FiltroSuperficiToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A comparison needs a finished calculation. The count check runs only after that test,
    ''' refusing the case where gp_nfs is exactly 1.
    ''' </summary>
    Private Sub ConfrontoFsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfrontoFsToolStripMenuItem.Click
        If Not gp_calces Then
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & "del fattore di sicurezza", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If gp_nfs = 1 Then
            MessageBox.Show("Impossibile fare un confronto in presenza di" & vbCrLf & "un solo calcolo effettuato", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim f As New ConfrontaFs
        f.ShowDialog(Me)
    End Sub
    Private Sub Confronta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Confronta.Click
        ConfrontoFsToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The stress diagram needs both a completed calculation and a surface selected through the
    ''' strips dialog; the calculation is checked first.
    ''' </summary>
    Private Sub DiagrammaTensioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagrammaTensioniToolStripMenuItem.Click
        If gp_calces Then
            If Not gp_selez Then
                MessageBox.Show("Non è stata scelta la superficie di scorrimento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim f As New DiagrTensioni
            f.ShowDialog(Me)
        Else
            MessageBox.Show("Non è stato eseguito il calcolo" & vbCrLf & "del fattore di sicurezza", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    Private Sub DiagrTensioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagrTensioni.Click
        DiagrammaTensioniToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Ignored while m_eventoff is set, so redraws done under that flag cannot re-enter here. The
    ''' item text must match these literals exactly; an unmatched text leaves gp_metodo unchanged,
    ''' but the rest of the handler still runs.
    ''' </summary>
    Private Sub cb_metodi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_metodi.SelectedIndexChanged
        If m_eventoff Then Exit Sub
        Dim nome As String = cb_metodi.SelectedItem.ToString
        If nome = "FELLENIUS" Then
            gp_metodo = MetodiStrisce.fellenius
        ElseIf nome = "BISHOP" Then
            gp_metodo = MetodiStrisce.bishop
        ElseIf nome = "JANBU SEMPLIFICATO" Then
            gp_metodo = MetodiStrisce.janbusem
        ElseIf nome = "JANBU COMPLETO" Then
            gp_metodo = MetodiStrisce.janbucom
        ElseIf nome = "GLE/Morgestern-Price" Then
            gp_metodo = MetodiStrisce.morgprice
        ElseIf nome = "SPENCER" Then
            gp_metodo = MetodiStrisce.spencer
        ElseIf nome = "SARMA" Then
            gp_metodo = MetodiStrisce.sarma
        End If


        ' A method change clears the selected surface, so the strip characteristics and the stress
        ' diagram require a new selection.
        gp_selez = False
        ' The flag is held for the whole redraw so nested events are ignored, and it is released
        ' at the end.
        m_eventoff = True
        ' Only the views that depend on the method are rebuilt: minimum Fs, coloured surfaces, and
        ' the coloured grid for circular surfaces. Any other view is left as drawn.
        If gp_cosdisegn = CosaDisegno.fsminimo Then
            FsMinimo()
        ElseIf gp_cosdisegn = CosaDisegno.coloraefiltro Then
            SuperficiColorate(True)
            ' For circular surfaces the centre grid is redrawn after recolouring.
            If gp_suprot = SuperficiRottura.circolare Then
                m_minicad.CadSospendiDisegno = True
                ModuloDisegni.DisegnaMagliaCentri(m_minicad, True)
                m_minicad.CadSospendiDisegno = False
            End If

        ElseIf gp_cosdisegn = CosaDisegno.maglia AndAlso gp_suprot = SuperficiRottura.circolare Then
            ColoraMaglia()
            ' SuperficiFS is made active because CadSvuotaLivelloAttivo acts on the active layer.
            ' It is then hidden, so only the coloured grid stays visible.
            m_minicad.CadLivelli.Attiva("SuperficiFS")
            m_minicad.CadSvuotaLivelloAttivo()
            m_minicad.CadLivelli.set_StatoVisibile("SuperficiFS", False)

        End If

        m_eventoff = False
    End Sub

    ''' <summary>
    ''' Appends at index gp_nmur, the current count, and then increments it, so walls occupy slots 0
    ''' to count-1 of the three parallel arrays. For example, with gp_nmur = 2 the wall goes into
    ''' slot 2 and the count becomes 3. A confirmation box follows each append.
    ''' </summary>
    Public Sub AggiungiMuro(ByVal x As Double, ByVal y As Double, ByVal ind As Integer)
        gp_xmur(gp_nmur) = x
        gp_ymur(gp_nmur) = y
        gp_punmur(gp_nmur) = ind
        gp_nmur += 1
        MessageBox.Show("Aggiunto un muro")
    End Sub
    ''' <summary>
    ''' Same append pattern on the tie-rod arrays, with gp_ntir as both the write index and the
    ''' count.
    ''' </summary>
    Public Sub AggiungiTirante2(ByVal x As Double, ByVal y As Double, ByVal ind As Integer)
        gp_xtir(gp_ntir) = x
        gp_ytir(gp_ntir) = y
        gp_puntir(gp_ntir) = ind
        gp_ntir += 1
        MessageBox.Show("Aggiunto un tirante")
    End Sub
    ''' <summary>
    ''' The reinforced-earth, step, backfill and pile appends below follow the same pattern, each
    ''' with its own arrays and counter. RipristinaPendio sets all six counters back to zero.
    ''' </summary>
    Public Sub AggiungiTerraRinforzata(ByVal x As Double, ByVal y As Double, ByVal ind As Integer)
        gp_xter(gp_nter) = x
        gp_yter(gp_nter) = y
        gp_punter(gp_nter) = ind
        gp_nter += 1
        MessageBox.Show("Aggiunta una terra rinforzata")
    End Sub
    Public Sub AggiungiGradone(ByVal x As Double, ByVal y As Double, ByVal ind As Integer)
        gp_xgra(gp_ngra) = x
        gp_ygra(gp_ngra) = y
        gp_pungra(gp_ngra) = ind
        gp_ngra += 1
        MessageBox.Show("Aggiunto un gradone")
    End Sub
    Public Sub AggiungiRinterro(ByVal x As Double, ByVal y As Double, ByVal ind As Integer)
        gp_xrin(gp_nrin) = x
        gp_yrin(gp_nrin) = y
        gp_punrin(gp_nrin) = ind
        gp_nrin += 1
        MessageBox.Show("Aggiunto un rinterro")
    End Sub

    Public Sub AggiungiPalificata(ByVal x As Double, ByVal y As Double, ByVal ind As Integer)
        gp_xpal(gp_npal) = x
        gp_ypal(gp_npal) = y
        gp_punpal(gp_npal) = ind
        gp_npal += 1
        MessageBox.Show("Aggiunta una palificata")
    End Sub
    ''' <summary>
    ''' Undo keeps at most 30 snapshots. Below 30 a new temporary file name is used. At 30 the
    ''' oldest entry at index 0 is taken off the front, overwritten with the current state and
    ''' appended at the end. For example, with 30 entries the count stays 30 and the oldest state is
    ''' replaced.
    ''' </summary>
    Public Sub BackUpCrea()
        Dim nomefile As String
        If bk_nomefile.Numero < 30 Then
            nomefile = System.IO.Path.GetTempFileName()
        Else
            nomefile = bk_nomefile(0)
            bk_nomefile.Elimina(0)
        End If
        ' The snapshot is written before its name is added, so the list receives the name only
        ' after FileSalva returns.
        FileSalva(nomefile)
        bk_nomefile.Aggiungi(nomefile)
        Annulla.Enabled = True
    End Sub
    Public Function BackUpDisponibile() As Boolean
        If bk_nomefile.Numero > 0 Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Clears the list of snapshot names and disables Undo.
    ''' </summary>
    Public Sub backUpEliminaTutti()
        bk_nomefile.Svuota()
        Annulla.Enabled = False
    End Sub
    ''' <summary>
    ''' Drops one snapshot entry without restoring it, and disables Undo once the list is empty.
    ''' </summary>
    Public Sub backUpEliminaUltimo()
        If Not BackUpDisponibile() Then Exit Sub
        bk_nomefile.Rimuovi()
        If bk_nomefile.Numero = 0 Then Annulla.Enabled = False
    End Sub
    ''' <summary>
    ''' Reopens the newest snapshot at index Numero-1 and removes it from the list only after
    ''' FileApri succeeds. On an exception the list is unchanged, the error is shown and False is
    ''' returned without a redraw.
    ''' </summary>
    Public Function BackUpRipristina() As Boolean
        If Not BackUpDisponibile() Then Return False
        Try
            FileApri(bk_nomefile(bk_nomefile.Numero - 1))
            bk_nomefile.Rimuovi()
            If bk_nomefile.Numero = 0 Then Annulla.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try
        'Questa parte di codice si deve subito dopo la riapertura del file
        If gp_numcar = 1 And gp_nomcar(0) = "Carico 1" And gp_tipcar(0) = 1 And _
            gp_durcar(0) = DurataCarico.permanente And gp_xinizi(0) = 10 And _
            gp_xfinal(0) = 20 And gp_qinizi(0) = 1 And gp_qfinal(0) = 1.2 And _
            gp_yinizi(0) = 50 And gp_yfinal(0) = 50 Then
            ' When the reopened project holds exactly one load whose name, type, duration,
            ' coordinates and values all equal this fixed set, gp_caratt(0) is set False, the same
            ' value RipristinaPendio assigns. Any difference leaves the loaded value.
            gp_caratt(0) = False
        End If
        'Controllare attentamente se ci sono altre azioni da eseguire qui dopo la riapertura del file
        CadDisegnaTutto(False)
        Return True
    End Function
    ''' <summary>
    ''' When results exist the user must confirm, and answering No leaves everything as it is.
    ''' gp_calces is cleared before the restore is attempted, and the return value of
    ''' BackUpRipristina is not checked.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        If gp_calces Then
            Dim risp As New DialogResult
            risp = MessageBox.Show("Annullando andranno persi i risultati. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If risp = Windows.Forms.DialogResult.No Then Exit Sub
            gp_calces = False
        End If
        BackUpRipristina()
    End Sub

    ''' <summary>
    ''' Draws the centre grid, empties the Superfici layer, then computes PuntiCerchi for every
    ''' centre in parallel. Parallel.For excludes its upper bound, so indices run from 0 to
    ''' gp_ncentri-1. It also returns only after all iterations finish, so the sequential loop reads
    ''' completed data.
    ''' </summary>
    Public Sub DisegnaSuperficiPerMagliaCentri()
        m_minicad.CadSospendiDisegno = True
        ModuloDisegni.DisegnaMagliaCentri(m_minicad, True) 'Disegna anche le superfici di scivolamento
        m_minicad.CadLivelli.Attiva("Superfici")
        m_minicad.CadSvuotaLivelloAttivo()
        Parallel.For(0, gp_ncentri, AddressOf PuntiCerchi)
        Dim i As Integer
        ' Circles are drawn one centre at a time. gp_numsup(i) is added to gp_nsuptot rather than
        ' assigned, so the total starts from whatever value it held before this call.
        For i = 0 To gp_ncentri - 1
            ModuloDisegni.DisegnaCerchi(m_minicad, i)
            gp_nsuptot += gp_numsup(i)
        Next
        m_minicad.CadSospendiDisegno = False
        gp_cosdisegn = CosaDisegno.superfici
        ' The message picks the plural, singular or none wording from the total. For example, 12
        ' surfaces from 4 centres reports 12 surfaces and 4 centres.
        If gp_nsuptot > 1 Then
            MessageBox.Show("Sono state generate " & gp_nsuptot & " superfici " & _
                "di scivolamento." & vbCrLf & "Il numero di centri è pari " & _
                "a " & gp_ncentri & ".", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf gp_nsuptot = 1 Then
            MessageBox.Show("E' stata generata 1 superficie " & _
                "di scivolamento." & vbCrLf & "Il numero di centri è pari " & _
                "a " & gp_ncentri & ".", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf gp_nsuptot = 0 Then
            MessageBox.Show("Non sono state generate superfici di scivolamento." & vbCrLf & "Il numero di centri è pari " & _
                "a " & gp_ncentri & ".", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Resets the slope geometry. Both loop bounds are inclusive, so 51 strata by 201 points are
    ''' zeroed.
    ''' </summary>
    Public Sub RipristinaPendio()
        Dim i, j As Integer
        gp_numstra = 0
        For i = 0 To 50
            gp_terstr(i) = 0
            gp_punstr(i) = 0
            For j = 0 To 200
                gp_xistra(j, i) = 0
                gp_yistra(j, i) = 0
            Next
        Next
        gp_npfalda = 0
        ' The load count is set to 1, not 0, with that load's gp_caratt flag cleared.
        gp_numcar = 1
        gp_caratt(0) = False

        ' Only the element counters are zeroed; the arrays keep their old values until the
        ' Aggiungi helpers overwrite them from slot 0.
        gp_ntir = 0
        gp_nter = 0
        gp_nmur = 0
        gp_npal = 0
        gp_ngra = 0
        gp_nrin = 0


    End Sub
    ''' <summary>
    ''' Every snap control calls CadImpostaTrappola, so a change to the snap toggle, grid, origin,
    ''' spacing or ortho mode is applied at once.
    ''' </summary>
    Private Sub sgnaps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgnaps.Click
        CadImpostaTrappola()
    End Sub
    Private Sub sgnaps_griglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgnaps_griglia.Click
        CadImpostaTrappola()
    End Sub
    ''' <summary>
    ''' TextChanged fires on every keystroke, so the snap is reapplied while a value is still being
    ''' typed.
    ''' </summary>
    Private Sub sgnaps_x0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgnaps_x0.TextChanged
        CadImpostaTrappola()
    End Sub
    Private Sub sgnaps_y0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgnaps_y0.TextChanged
        CadImpostaTrappola()
    End Sub
    Private Sub sgnaps_px_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgnaps_px.TextChanged
        CadImpostaTrappola()
    End Sub
    Private Sub sgnaps_py_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgnaps_py.TextChanged
        CadImpostaTrappola()
    End Sub
    Private Sub sgnaps_orto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sgnaps_orto.Click
        CadImpostaTrappola()
    End Sub
End Class
