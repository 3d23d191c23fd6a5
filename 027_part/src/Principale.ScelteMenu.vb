Option Strict On
Imports System.Windows.Forms
Imports System.IO
Imports MideVan
Imports MideVan.Rel
Imports MideVan.Matem
Imports MideVan.Matem.RM
Imports MideVan03

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub rb_classe1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_classe1.CheckedChanged
        ' A RadioButton raises CheckedChanged both on the button being cleared and on the one
        ' being checked. Only the checked one takes a snapshot and changes ci_classe, but
        ' ScriviRisultati runs for both.
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto
        If rb_classe1.Checked = True Then

            ' The snapshot is taken before ci_classe changes, so undo brings back the previous
            ' class.
            BackUpCrea()
            'Imposta lo stato della variabile classe al valore relativo a questo radiobutton
            ci_classe = Classi.classe1
            'Riporta il nuovo valore g delta2
            lb_delta2.Text = "0.8"
            'Nasconde il messaggio di errore
            lb_delta2_ped.Visible = False
            'Colora lo sfondo del radiobutton
            rb_classe1.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Toglie il colore di sfondo agli altri radiobutton
            rb_classe2.BackColor = Color.FromName("Trasparent")
            rb_classe3.BackColor = Color.FromName("Trasparent")

            'Gestisce la visualizzazione degli errori di calcolo
            If cn_calces = True And lb_delta1.Text <> "d" And lb_deltan.Text <> "d" Then
                'Esegue il calcolo
                CalcolaCaricoProgetto()
                ' This branch runs only when cn_calces is set and neither lb_delta1 nor lb_deltan
                ' shows the "d" placeholder.
                lb_carico.Location = New Point(170, 458)
                ' N0 rounds to a whole number and uses the current culture's group separator. For
                ' example, 1234.6 becomes "1,235" with English settings or "1.235" with Italian
                ' settings.
                lb_carico.Text = String.Format("{0:N0}", ci_carpro)
                lb_carico.Font = New Font("Symbol", 18, FontStyle.Bold, GraphicsUnit.Point)
                lb_carico_ped.Visible = False
            Else
                ' The "q" placeholder is what the report commands test for, so it must stay in
                ' step with the check used before creating a report.
                lb_carico.Location = New Point(200, 461)
                lb_carico.Text = "q"
                lb_carico.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
                lb_carico_ped.Visible = True
            End If
        End If
        ' This call sits outside the If, so results are also rewritten when this button is the one
        ' being cleared.
        ScriviRisultati()
    End Sub

    Private Sub rb_classe2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_classe2.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto
        If rb_classe2.Checked = True Then

            ' Same flow as rb_classe1. Only the class and the delta2 factor of 1.0 differ.
            BackUpCrea()
            'Imposta lo stato della variabile classe al valore relativo a questo radiobutton
            ci_classe = Classi.classe2
            'Riporta il nuovo valore g delta2
            lb_delta2.Text = "1.0"
            'Nasconde il messaggio di errore
            lb_delta2_ped.Visible = False
            'Colora lo sfondo del radiobutton
            rb_classe2.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Toglie il colore di sfondo agli altri radiobutton
            rb_classe1.BackColor = Color.FromName("Trasparent")
            rb_classe3.BackColor = Color.FromName("Trasparent")

            'Gestisce la visualizzazione degli errori di calcolo
            If cn_calces = True And lb_delta1.Text <> "d" And lb_deltan.Text <> "d" Then
                'Esegue il calcolo
                CalcolaCaricoProgetto()
                lb_carico.Location = New Point(170, 458)
                lb_carico.Text = String.Format("{0:N0}", ci_carpro)
                lb_carico.Font = New Font("Symbol", 18, FontStyle.Bold, GraphicsUnit.Point)
                lb_carico_ped.Visible = False
            Else
                lb_carico.Location = New Point(200, 461)
                lb_carico.Text = "q"
                lb_carico.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
                lb_carico_ped.Visible = True
            End If
        End If
        ScriviRisultati()
    End Sub

    Private Sub rb_classe3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_classe3.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto
        If rb_classe3.Checked = True Then

            ' Same flow as rb_classe1. Only the class and the delta2 factor of 1.2 differ.
            BackUpCrea()
            'Imposta lo stato della variabile classe al valore relativo a questo radiobutton
            ci_classe = Classi.classe3
            'Riporta il nuovo valore g delta2
            lb_delta2.Text = "1.2"
            'Nasconde il messaggio di errore
            lb_delta2_ped.Visible = False
            'Colora lo sfondo del radiobutton
            rb_classe3.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Toglie il colore di sfondo agli altri radiobutton
            rb_classe1.BackColor = Color.FromName("Trasparent")
            rb_classe2.BackColor = Color.FromName("Trasparent")

            'Gestisce la visualizzazione degli errori di calcolo
            If cn_calces = True And lb_delta1.Text <> "d" And lb_deltan.Text <> "d" Then
                'Esegue il calcolo
                CalcolaCaricoProgetto()
                lb_carico.Location = New Point(170, 458)
                lb_carico.Text = String.Format("{0:N0}", ci_carpro)
                lb_carico.Font = New Font("Symbol", 18, FontStyle.Bold, GraphicsUnit.Point)
                lb_carico_ped.Visible = False
            Else
                lb_carico.Location = New Point(200, 461)
                lb_carico.Text = "q"
                lb_carico.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
                lb_carico_ped.Visible = True
            End If
        End If
        ScriviRisultati()
    End Sub

    Private Sub cb_estinz_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_estinz.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta attiva i relativi radiobotton
        If cb_estinz.Checked = True Then
            ' The snapshot is taken before ci_estinz and its sub-option change. ci_estinz_acqua
            ' keeps its value while cb_estinz is unchecked, so checking it again brings back the
            ' earlier choice between rb_n1 and rb_n2.
            BackUpCrea()
            ci_estinz = True
            rb_n1.Enabled = True
            rb_n2.Enabled = True
            'Coloro lo sfondo della checkbox e dei relativi radiobutton
            cb_estinz.BackColor = Color.FromArgb(155, 130, 255, 255)
            ' An alpha of 155 out of 255 makes the highlight partly transparent.
            pn_n1n2.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Imposta lo stato della variabile corrispondente al valore dopo l'eventuale click
            If ci_estinz_acqua = True Then
                ' Setting Checked raises rb_n1_CheckedChanged, which updates ci_estinz_acqua and
                ' recalculates. If rb_n1 is already checked, no event is raised.
                rb_n1.Checked = True
            Else
                rb_n2.Checked = True
            End If

            'Se la checkbox containta nessuno/a è premuta la disattiva e togli il suo sfondo
            If cb_nessuno.Checked = True Then
                ci_nessun = False
                ' Clearing cb_nessuno raises its handler, which clears ci_nessun and recalculates.
                ' This keeps a chosen measure and the "none" option mutually exclusive.
                cb_nessuno.Checked = False
                cb_nessuno.BackColor = Color.FromName("Transparent")
            End If
        Else
            ci_estinz = False
            ' The radio buttons are only disabled, not cleared, so their choice survives until
            ' cb_estinz is checked again.
            rb_n1.Enabled = False
            rb_n2.Enabled = False

            'Se la checkbox non è premuta, Togli lo sfondo alla checkbox e ai relativi radiobutton 
            cb_estinz.BackColor = Color.FromName("Transparent")
            pn_n1n2.BackColor = Color.FromName("Transparent")
        End If
        ' Runs in both branches, so removing the measure also updates the factor and the result.
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub rb_n1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_n1.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della relativa variabile
        If rb_n1.Checked = True Then
            ci_estinz_acqua = True
        Else
            ci_estinz_acqua = False
        End If
        ' When the choice switches, both rb_n1 and rb_n2 raise their handler. Each sets
        ' ci_estinz_acqua to the same value, so the recalculation runs twice but ends in the same
        ' state.
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub rb_n2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_n2.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della relativa variabile
        If rb_n2.Checked = True Then
            ci_estinz_acqua = False
        Else
            ci_estinz_acqua = True
        End If
        ' Mirror of rb_n1: either handler firing leaves ci_estinz_acqua consistent with the
        ' checked button.
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub cb_n3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_n3.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta aggiorna lo stato della reativa variabile
        If cb_n3.Checked = True Then
            ' A snapshot is taken only when the measure is added. The unchecked branch takes none.
            BackUpCrea()
            ci_evacua = True
            'Colora lo sfondo della checkbox
            cb_n3.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Se la checkbox containta nessuno/a è premuta la disattiva e togli il suo sfondo
            If cb_nessuno.Checked = True Then
                ci_nessun = False
                cb_nessuno.Checked = False
                cb_nessuno.BackColor = Color.FromName("Transparent")
            End If
        Else
            ci_evacua = False
            'Togli lo sfondo della checkbox
            cb_n3.BackColor = Color.FromName("Trasparent")
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub cb_n4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_n4.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta aggiorna lo stato della reativa variabile
        If cb_n4.Checked = True Then
            BackUpCrea()
            ci_rivela = True
            'Colora lo sfondo della checkbox
            cb_n4.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Se la checkbox containta nessuno/a è premuta la disattiva e togli il suo sfondo
            If cb_nessuno.Checked = True Then
                ci_nessun = False
                cb_nessuno.Checked = False
                cb_nessuno.BackColor = Color.FromName("Transparent")
            End If
        Else
            ci_rivela = False
            'Togli lo sfondo della checkbox
            cb_n4.BackColor = Color.FromName("Trasparent")
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub cb_n5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_n5.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta aggiorna lo stato della reativa variabile
        If cb_n5.Checked = True Then
            BackUpCrea()
            ci_squadr = True
            'Colora lo sfondo della checkbox
            cb_n5.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Se la checkbox containta nessuno/a è premuta la disattiva e togli il suo sfondo
            If cb_nessuno.Checked = True Then
                ci_nessun = False
                cb_nessuno.Checked = False
                cb_nessuno.BackColor = Color.FromName("Transparent")
            End If
        Else
            ci_squadr = False
            'Togli lo sfondo della checkbox
            cb_n5.BackColor = Color.FromName("Trasparent")
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub cb_idrica_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_idrica.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta aggiorna lo stato della reativa variabile
        If cb_idrica.Checked = True Then
            ' Same pattern as cb_estinz. ci_idrica_inter is kept while cb_idrica is unchecked, so
            ' checking it again restores the earlier choice between rb_n6 and rb_n7.
            BackUpCrea()
            ci_idrica = True
            rb_n6.Enabled = True
            rb_n7.Enabled = True
            'Coloro lo sfondo della checkbox e dei relativi radiobutton
            cb_idrica.BackColor = Color.FromArgb(155, 130, 255, 255)
            pn_n6n7.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Imposta lo stato della variabile corrispondente al valore dopo l'eventuale click
            If ci_idrica_inter = True Then
                ' Setting Checked raises rb_n6_CheckedChanged only if the value actually changes.
                rb_n6.Checked = True
            Else
                rb_n7.Checked = True
            End If

            'Se la checkbox containta nessuno/a è premuta la disattiva e togli il suo sfondo
            If cb_nessuno.Checked = True Then
                ci_nessun = False
                cb_nessuno.Checked = False
                cb_nessuno.BackColor = Color.FromName("Transparent")
            End If
        Else
            ci_idrica = False
            rb_n6.Enabled = False
            ' rb_n6 and rb_n7 keep their checked state while disabled.
            rb_n7.Enabled = False
            'Se la checkbox non è premuta, Togli lo sfondo alla checkbox e ai relativi radiobutton 
            cb_idrica.BackColor = Color.FromName("Trasparent")
            pn_n6n7.BackColor = Color.FromName("Trasparent")
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub rb_n6_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_n6.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della relativa variabile
        If rb_n6.Checked = True Then
            ci_idrica_inter = True
        Else
            ci_idrica_inter = False
        End If
        ' When the choice switches, both rb_n6 and rb_n7 handlers run and agree on
        ' ci_idrica_inter.
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub rb_n7_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_n7.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della relativa variabile
        If rb_n7.Checked = True Then
            ci_idrica_inter = False
        Else
            ci_idrica_inter = True
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub cb_n8_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_n8.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta aggiorna lo stato della reativa variabile
        If cb_n8.Checked = True Then
            BackUpCrea()
            ci_percor = True
            'Colora lo sfondo della checkbox
            cb_n8.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Se la checkbox containta nessuno/a è premuta la disattiva e togli il suo sfondo
            If cb_nessuno.Checked = True Then
                ci_nessun = False
                cb_nessuno.Checked = False
                cb_nessuno.BackColor = Color.FromName("Transparent")
            End If
        Else
            ci_percor = False
            'Togli lo sfondo della checkbox
            cb_n8.BackColor = Color.FromName("Trasparent")
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub cb_n9_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_n9.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta aggiorna lo stato della reativa variabile
        If cb_n9.Checked = True Then
            BackUpCrea()
            ci_socvvf = True
            'Colora lo sfondo della checkbox
            cb_n9.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Se la checkbox containta nessuno/a è premuta la disattiva e togli il suo sfondo
            If cb_nessuno.Checked = True Then
                ci_nessun = False
                cb_nessuno.Checked = False
                cb_nessuno.BackColor = Color.FromName("Transparent")
            End If
        Else
            ci_socvvf = False
            'Togli lo sfondo della checkbox
            cb_n9.BackColor = Color.FromName("Trasparent")
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub

    Private Sub cb_nessuno_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_nessuno.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se la checkbox è premuta aggiorna lo stato della reativa variabile e resetta le altre opzioni
        If cb_nessuno.Checked = True Then
            ' One snapshot covers the whole reset. The cascaded handlers below take snapshots only
            ' in their checked branch, and here they run their unchecked branch.
            BackUpCrea()
            ci_nessun = True
            'Colora lo sfondo della checkbox
            cb_nessuno.BackColor = Color.FromArgb(155, 130, 255, 255)

            'Disattivala e quindi disattiva le altre opzioni
            cb_estinz.Checked = False
            ' Each Checked = False raises that control's handler, but only if it was checked. That
            ' handler clears its flag and recalculates, so one click here can cause several
            ' recalculations before the final one below.
            rb_n1.Checked = False
            rb_n2.Checked = False
            ' rb_n1, rb_n2, rb_n6 and rb_n7 are disabled too, which matches the state cb_estinz
            ' and cb_idrica leave them in when unchecked.
            rb_n1.Enabled = False
            rb_n2.Enabled = False
            cb_n3.Checked = False
            cb_n4.Checked = False
            cb_n5.Checked = False
            cb_idrica.Checked = False
            rb_n6.Checked = False
            rb_n7.Checked = False
            rb_n6.Enabled = False
            rb_n7.Enabled = False
            cb_n8.Checked = False
            cb_n9.Checked = False

            'Quindi togli lo colore a tuttle le altre opzioni
            cb_estinz.BackColor = Color.FromName("Trasparent")
            pn_n1n2.BackColor = Color.FromName("Trasparent")
            cb_n3.BackColor = Color.FromName("Trasparent")
            cb_n4.BackColor = Color.FromName("Trasparent")
            cb_n5.BackColor = Color.FromName("Trasparent")
            cb_idrica.BackColor = Color.FromName("Trasparent")
            pn_n6n7.BackColor = Color.FromName("Trasparent")
            cb_n8.BackColor = Color.FromName("Trasparent")
            cb_n9.BackColor = Color.FromName("Trasparent")
        Else
            ' Unchecking this box selects no other measure. The user must pick measures again.
            ci_nessun = False
            'Togli lo sfondo della checkbox
            cb_nessuno.BackColor = Color.FromName("Trasparent")
        End If
        CalcolaDeltan()
        CalcoloRisultato()
        ScriviRisultati()
    End Sub
 
    Private Sub rb_liv1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_liv1.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della reativa variabile
        If rb_liv1.Checked = True Then
            ' Choosing a performance level does not rerun the load calculation. Only a snapshot
            ' and ScriviRisultati follow. A level other than Livello.nessuno is also required
            ' before a report can be made.
            BackUpCrea()

            'Coloro lo sfondo del radiobutton e della relativa label
            rb_liv1.BackColor = Color.FromArgb(155, 130, 255, 255)
            lb_liv1.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Ascrivi alla variabile lo stato attivo
            ci_livell = Livello.livello1
            'Togli lo sfondo agli altri radiobutton
            rb_liv2.BackColor = Color.FromName("Trasparent")
            lb_liv2.BackColor = Color.FromName("Trasparent")
            rb_liv3.BackColor = Color.FromName("Trasparent")
            lb_liv3.BackColor = Color.FromName("Trasparent")
            rb_liv4.BackColor = Color.FromName("Trasparent")
            lb_liv4.BackColor = Color.FromName("Trasparent")
            rb_liv5.BackColor = Color.FromName("Trasparent")
            lb_liv5.BackColor = Color.FromName("Trasparent")
            ' This call sits inside the If, unlike in the class handlers, so results are written
            ' once per switch.
            ScriviRisultati()
        End If
    End Sub

    Private Sub rb_liv2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_liv2.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della reativa variabile
        If rb_liv2.Checked = True Then
            BackUpCrea()
            'Coloro lo sfondo del radiobutton e della relativa label
            rb_liv2.BackColor = Color.FromArgb(155, 130, 255, 255)
            lb_liv2.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Ascrivi alla variabile lo stato attivo
            ci_livell = Livello.livello2
            'Togli lo sfondo agli altri radiobutton
            rb_liv1.BackColor = Color.FromName("Trasparent")
            lb_liv1.BackColor = Color.FromName("Trasparent")
            rb_liv3.BackColor = Color.FromName("Trasparent")
            lb_liv3.BackColor = Color.FromName("Trasparent")
            rb_liv4.BackColor = Color.FromName("Trasparent")
            lb_liv4.BackColor = Color.FromName("Trasparent")
            rb_liv5.BackColor = Color.FromName("Trasparent")
            lb_liv5.BackColor = Color.FromName("Trasparent")
            ScriviRisultati()
        End If
    End Sub

    Private Sub rb_liv3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_liv3.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della reativa variabile
        If rb_liv3.Checked = True Then
            BackUpCrea()

            'Coloro lo sfondo del radiobutton e della relativa label
            rb_liv3.BackColor = Color.FromArgb(155, 130, 255, 255)
            lb_liv3.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Ascrivi alla variabile lo stato attivo
            ci_livell = Livello.livello3
            'Togli lo sfondo agli altri radiobutton
            rb_liv1.BackColor = Color.FromName("Trasparent")
            lb_liv1.BackColor = Color.FromName("Trasparent")
            rb_liv2.BackColor = Color.FromName("Trasparent")
            lb_liv2.BackColor = Color.FromName("Trasparent")
            rb_liv4.BackColor = Color.FromName("Trasparent")
            lb_liv4.BackColor = Color.FromName("Trasparent")
            rb_liv5.BackColor = Color.FromName("Trasparent")
            lb_liv5.BackColor = Color.FromName("Trasparent")
            ScriviRisultati()
        End If
    End Sub

    Private Sub rb_liv4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_liv4.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della reativa variabile
        If rb_liv4.Checked = True Then
            BackUpCrea()
            'Coloro lo sfondo del radiobutton e della relativa label
            rb_liv4.BackColor = Color.FromArgb(155, 130, 255, 255)
            lb_liv4.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Ascrivi alla variabile lo stato attivo
            ci_livell = Livello.livello4
            'Togli lo sfondo agli altri radiobutton
            rb_liv1.BackColor = Color.FromName("Trasparent")
            lb_liv1.BackColor = Color.FromName("Trasparent")
            rb_liv2.BackColor = Color.FromName("Trasparent")
            lb_liv2.BackColor = Color.FromName("Trasparent")
            rb_liv3.BackColor = Color.FromName("Trasparent")
            lb_liv3.BackColor = Color.FromName("Trasparent")
            rb_liv5.BackColor = Color.FromName("Trasparent")
            lb_liv5.BackColor = Color.FromName("Trasparent")
            ScriviRisultati()
        End If
    End Sub

    Private Sub rb_liv5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_liv5.CheckedChanged
        If b_eventoff Then Exit Sub 'se lo stato è in aggiornamento form esce subito
        'Se il radiobutton è premuto aggiorna lo stato della reativa variabile
        If rb_liv5.Checked = True Then
            BackUpCrea()
            'Coloro lo sfondo del radiobutton e della relativa label
            rb_liv5.BackColor = Color.FromArgb(155, 130, 255, 255)
            lb_liv5.BackColor = Color.FromArgb(155, 130, 255, 255)
            'Ascrivi alla variabile lo stato attivo
            ci_livell = Livello.livello5
            'Togli lo sfondo agli altri radiobutton
            rb_liv1.BackColor = Color.FromName("Trasparent")
            lb_liv1.BackColor = Color.FromName("Trasparent")
            rb_liv2.BackColor = Color.FromName("Trasparent")
            lb_liv2.BackColor = Color.FromName("Trasparent")
            rb_liv3.BackColor = Color.FromName("Trasparent")
            lb_liv3.BackColor = Color.FromName("Trasparent")
            rb_liv4.BackColor = Color.FromName("Trasparent")
            lb_liv4.BackColor = Color.FromName("Trasparent")
            ScriviRisultati()
        End If
    End Sub

#Region "Menu principale"

    Private Sub NuovoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NuovoToolStripMenuItem.Click
        Dim ris As DialogResult = MessageBox.Show("Salvare le mofiche a " & g_dp.NomeFile & "?" _
                                                  , "Attenzione!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        If ris = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        ElseIf ris = Windows.Forms.DialogResult.Yes Then
            ' ci_nuovo.inc is the name a project has before it is first saved, so Yes leads to
            ' Save As. A project that already has a name is overwritten directly. Answering No
            ' discards the changes.
            If g_dp.NomeFile = "ci_nuovo.inc" Then
                SalvaConNomeToolStripMenuItem_Click(sender, e)
            Else
                FileSalvaTutto(g_dp.NomeFile)
            End If
        End If
        ' Reached on both Yes and No. Only Cancel keeps the current project.
        GeneraDatiEsempio()
        Me.Text = g_dp.IntestazioneProgramma() 'assegna una intestazione al titolo del programma
        AggiornaControlli()
    End Sub

    Private Sub ApriToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApriToolStripMenuItem.Click
        ' True when the current project already has its own file name rather than the default
        ' ci_nuovo.inc.
        Dim caric As Boolean = (g_dp.NomeFile <> "ci_nuovo.inc")
        g_dp.ProgApriFile(OpenFileDialog1, SaveFileDialog1, AddressOf FileApriTutto, AddressOf FileSalvaTutto _
                          , caric, False)
        Me.Text = g_dp.IntestazioneProgramma() 'assegna una intestazione al titolo del programma
        AggiornaControlli()
    End Sub

    Private Sub SalvaConNomeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalvaConNomeToolStripMenuItem.Click
        g_dp.ProgSalvaFileConNome(SaveFileDialog1, AddressOf FileSalvaTutto, False)
        Me.Text = g_dp.IntestazioneProgramma() 'assegna una intestazione al titolo del programma
    End Sub

    Private Sub SalvaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalvaToolStripMenuItem.Click
        g_dp.ProgSalvaFile(SaveFileDialog1, AddressOf FileSalvaTutto, False)
    End Sub

    Private Sub ChiudiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ChiudiToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CreaRelazioneToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreaRelazioneToolStripMenuItem.Click
        ' The "q" text in lb_carico is the marker the class handlers write when the load could not
        ' be calculated. A report is offered only after a successful calculation and once a
        ' performance level other than Livello.nessuno is chosen.
        If lb_carico.Text <> "q" And ci_livell <> Livello.nessuno Then
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)
        Else
            MessageBox.Show("Occorre eseguire il calcolo.", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub ManualeUntenteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ManualeUntenteToolStripMenuItem.Click
        'Apri il manuale uente PDF
        g_dp.ApriManualePDF()
        
    End Sub

    Private Sub ContattiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ContattiToolStripMenuItem.Click
        g_dp.ApriInformazioni("Calcolo del carico di incendio specifico di progetto secondo il " _
                              & "D.M. 09 Marzo 2007.", Me)
    End Sub

    Private Sub CalcolatriceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalcolatriceToolStripMenuItem.Click
        If AvviaCalcolatrice() = False Then
            MessageBox.Show("Errore nell'apertura della calcolatrice di Windows", "IS CarInc" _
                            , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub InvioFilePerAssistenzaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InvioFilePerAssistenzaToolStripMenuItem.Click
        g_dp.ApriInvioEMailPerAssistenza(Me, Me.SaveFileDialog1, AddressOf FileSalvaTutto)
    End Sub

#End Region


#Region "ToolBar"

    Private Sub tsb_nuovo_Click(sender As Object, e As System.EventArgs) Handles tsb_nuovo.Click
        Dim ris As DialogResult = MessageBox.Show("Salvare le mofiche a " & g_dp.NomeFile & "?" _
                                                  , "Attenzione!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        If ris = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        ElseIf ris = Windows.Forms.DialogResult.Yes Then
            ' Same flow as the New menu item.
            If g_dp.NomeFile = "ci_nuovo.inc" Then
                SalvaConNomeToolStripMenuItem_Click(sender, e)
            Else
                FileSalvaTutto(g_dp.NomeFile)
            End If
        End If
        GeneraDatiEsempio()
        Me.Text = g_dp.IntestazioneProgramma() 'assegna una intestazione al titolo del programma
        AggiornaControlli()
    End Sub

    Private Sub tsb_apri_Click(sender As Object, e As System.EventArgs) Handles tsb_apri.Click
        ' Same flow as the Open menu item.
        Dim caric As Boolean = (g_dp.NomeFile <> "ci_nuovo.inc")
        g_dp.ProgApriFile(OpenFileDialog1, SaveFileDialog1, AddressOf FileApriTutto, AddressOf FileSalvaTutto _
                          , caric, False)
        Me.Text = g_dp.IntestazioneProgramma() 'assegna una intestazione al titolo del programma
        AggiornaControlli()
    End Sub

    Private Sub tsb_salva_Click(sender As Object, e As System.EventArgs) Handles tsb_salva.Click

        g_dp.ProgSalvaFile(SaveFileDialog1, AddressOf FileSalvaTutto, True)
    End Sub

    Private Sub tsb_crearelazione_Click(sender As Object, e As System.EventArgs) Handles tsb_crearelazione.Click
        ' Same check as the menu item: "q" in lb_carico means there is no valid load yet.
        If lb_carico.Text <> "q" And ci_livell <> Livello.nessuno Then
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)
        Else
            MessageBox.Show("Occorre eseguire il calcolo.", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub tsb_manuale_Click(sender As Object, e As System.EventArgs) Handles tsb_manuale.Click
        g_dp.ApriManualePDF()
    End Sub

    Private Sub tsb_contatti_Click(sender As Object, e As System.EventArgs) Handles tsb_contatti.Click
        g_dp.ApriInformazioni("Calcolo del carico di incendio specifico di progetto secondo il " _
                              & "D.M. 09 Marzo 2007.", Me)
    End Sub

    Private Sub Calcolatrice_Click(sender As Object, e As EventArgs) Handles Calcolatrice.Click
        If AvviaCalcolatrice() = False Then
            MessageBox.Show("Errore nell'apertura della calcolatrice di Windows", "IS CarInc" _
                            , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

    'Pulsante per visualizzare fuoco
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            Process.Start("http://www.video-demo.example/Demo_Video_Man/Video/fuoco/fc_promo_corto.html")
        Catch ex As Exception
            ' Falls back to the local Fuoco dialog when the default browser cannot be started.
            Dim f = New Fuoco
            f.ShowDialog(Me)
        End Try

    End Sub

#Region "Manuale"
    'Pulsante per aprire manulae puntuale
    Private Sub bt_maunale1_Click(sender As System.Object, e As System.EventArgs) Handles bt_maunale1.Click
        Try
            ApriManuale("", "[Rif.1]", "75")
        Catch ex As Exception
            ' Any failure of the targeted opening points the user to the full PDF manual instead.
            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto." _
                            , g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

#Region "Backup"
    'Queste subroutine gestiscono il backup per l'annullamento

    Public Sub BackUpCrea()
        ' Saves a snapshot of the whole project before the change is applied, so undo returns to
        ' the state the user saw before the click. At most 30 snapshots are kept. Once 30 exist,
        ' the oldest path is taken off the front of the list, overwritten and appended again as
        ' the newest, so the 31st call reuses the first file instead of creating a new one.
        Dim fil As String
        If bk_nomefile.Numero < 30 Then 'se il numero di salvate è inferiore al limite
            ' GetTempFileName creates an empty file on disk and returns its path. FileSalvaTutto
            ' then writes the project into it.
            fil = System.IO.Path.GetTempFileName 'crea un nome di file temporaneo
        Else
            fil = bk_nomefile(0) 'estra il file salvato più vecchio
            ' Index 0 holds the oldest snapshot, so dropping it keeps the list ordered from oldest
            ' to newest.
            bk_nomefile.Elimina(0) 'e lo cancella

        End If
        FileSalvaTutto(fil) 'in ogni caso salva il file 
        ' The newest snapshot always ends up last, and BackUpRipristina reads the last entry to
        ' undo one step.
        bk_nomefile.Aggiungi(fil)
        Annulla.Enabled = True
    End Sub

    Public Function BackUpDisponibile() As Boolean
        If bk_nomefile.Numero > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub backUpEliminaTutti()
        bk_nomefile.Svuota()
        Annulla.Enabled = False
    End Sub

    Public Sub backUpEliminaUltimo()
        If BackUpDisponibile() = False Then Exit Sub
        bk_nomefile.Rimuovi()
        ' Annulla is disabled once no snapshot is left.
        If bk_nomefile.Numero = 0 Then Annulla.Enabled = False
    End Sub

    Public Function BackUpRipristina() As Boolean
        If BackUpDisponibile() = False Then Return False
        Try
            ' Restores the newest snapshot, because it was taken just before the latest change.
            ' The entry is removed only after loading succeeds. If loading throws, the list and
            ' the Annulla button stay as they were, and False is returned without refreshing the
            ' controls.
            FileApriTutto(bk_nomefile(bk_nomefile.Numero - 1))
            bk_nomefile.Rimuovi()
            If bk_nomefile.Numero = 0 Then Annulla.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try
        ' Controls are refreshed from the restored data only after a successful load.
        AggiornaControlli()
        Return True
    End Function

#End Region

End Class
