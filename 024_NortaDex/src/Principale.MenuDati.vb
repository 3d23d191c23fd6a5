' Menu and toolbar click handlers for the main form. They open the dialogs that edit the gp_*
' global arrays and counters, then redraw everything through CadDisegnaTutto when a dialog reports
' acceptance. Handlers that change data call BackUpCrea first. When gp_calces is set, they ask for
' confirmation and call CancellaRisultati before any change is made. Most toolbar buttons forward
' to the matching menu handler. The exceptions are Nuovo, Apri and Salva, which repeat the menu
' code inline. Opening a file and choosing a Norma both rewrite the status text in sb_pan1 from
' gp_norma.
Imports MideVan
Imports MideVan.Elem
Imports MideVan.TipCad
Imports MideVan.Deleg
Imports MideVan.Commessa
Imports MideVan.Cmd
Imports MideVan.Funz
Imports MideVan.Utility
Imports MideVan.Conv

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub ProprietàMuroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàMuroToolStripMenuItem.Click
        ' The cursor position is read in screen coordinates at the moment of the click, so the
        ' dialog opens where the context menu was used.
        Dim PuntoC As New G2dPunto(Control.MousePosition.X, Control.MousePosition.Y)

        Dim pprMur As New ProprMuro
        With pprMur
            ' Location is only honoured when StartPosition is Manual; with any other setting
            ' WinForms would place the dialog itself and ignore the point set below.
            .StartPosition = FormStartPosition.Manual
            .Location = New System.Drawing.Point(PuntoC.x, PuntoC.y)
            .ShowDialog(Me)
        End With

        ' These property dialogs signal acceptance with Yes rather than OK, and any other result
        ' leaves the drawing untouched. The redraw happens before the message, so the new position
        ' is already visible behind the box. ControllaMuro then only picks which message to show;
        ' the element stays stored either way.
        If pprMur.DialogResult = Windows.Forms.DialogResult.Yes Then
            CadDisegnaTutto()
            If Not ControllaMuro(gp_murind) Then
                MessageBox.Show("Posizione del muo " + gp_murnom(gp_murind) + " non valida." + vbCrLf + "Non verrà considerato in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Posizione del muro " + gp_murnom(gp_murind) + " valida." + vbCrLf + "Verrà considerato in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The backup is taken before CancellaMuro removes the element at index gp_murind, so the state
    ''' before the deletion is what gets saved. The redraw comes last so the removed element
    ''' disappears from the view.
    ''' </summary>
    Private Sub CancellaMuroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancellaMuroToolStripMenuItem.Click
        BackUpCrea()
        CancellaMuro(gp_murind)
        CadDisegnaTutto()
    End Sub

    Private Sub ProprietàCaricoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàCaricoToolStripMenuItem.Click
        Dim PuntoC As New G2dPunto(Control.MousePosition.X, Control.MousePosition.Y)

        Dim pprCar As New ProprCarico
        With pprCar
            .StartPosition = FormStartPosition.Manual
            .Location = New System.Drawing.Point(PuntoC.x, PuntoC.y)
            .ShowDialog(Me)
        End With

        If pprCar.DialogResult = Windows.Forms.DialogResult.Yes Then
            CadDisegnaTutto()
        End If
    End Sub

    ''' <summary>
    ''' BackUpCrea runs first, even if the user then answers No. With gp_calces set, a Yes clears
    ''' the previous results with CancellaRisultati(True) before the load at gp_carsel is removed. A
    ''' No leaves without touching any load. A YesNo box can only return these two values.
    ''' </summary>
    Private Sub CancellaCaricoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancellaCaricoToolStripMenuItem.Click
        Dim ris As DialogResult
        BackUpCrea()
        If gp_calces Then
            ris = MessageBox.Show("Eliminando un carico dovrà essere ripetuto il calcolo" + vbCrLf + "del fattore di sicurezza. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ris = Windows.Forms.DialogResult.Yes Then
                'cancella calcoli precedenti
                CancellaRisultati(True)
                Module1.EliminaTipoCarico(gp_carsel)
                CadDisegnaTutto()
            ElseIf ris = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        Else
            Module1.EliminaTipoCarico(gp_carsel)
            CadDisegnaTutto()
        End If

        ' If the removal left no loads, index 0 is refilled with fixed default values and
        ' gp_caratt(0) is set False. EliminaCarichiToolStripMenuItem_Click treats gp_numcar = 1
        ' with gp_caratt(0) False as "no loads defined". So the arrays never hold zero entries,
        ' yet this placeholder counts as absent.
        If gp_numcar = 0 Then
            gp_numcar = 1
            gp_caratt(0) = False
            gp_nomcar(0) = "Carico 1"
            gp_colcar(0) = Color.Coral
            gp_tipcar(0) = 1
            gp_durcar(0) = DurataCarico.permanente
            ' Fixed placeholder geometry and intensities for the default entry. For example, it
            ' spans x from 10 to 20 with values 1 and 1.2 at the two ends.
            gp_xinizi(0) = 10
            gp_xfinal(0) = 20
            gp_qinizi(0) = 1
            gp_qfinal(0) = 1.2
            gp_inserx(0) = 1
            gp_insery(0) = 0
            gp_yinizi(0) = 50
            gp_yfinal(0) = 50
            gp_dircar(0) = DirezCarico.normale
            gp_inccar(0) = 30
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the muro handler: a Yes result redraws and then reports whether
    ''' ControllaGradonatura accepts the element at gp_graind.
    ''' </summary>
    Private Sub ProprietàGradonaturaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàGradonaturaToolStripMenuItem.Click
        Dim PuntoC As New G2dPunto(Control.MousePosition.X, Control.MousePosition.Y)

        Dim pprGra As New ProprGradon
        With pprGra
            .StartPosition = FormStartPosition.Manual
            .Location = New System.Drawing.Point(PuntoC.x, PuntoC.y)
            .ShowDialog(Me)
        End With

        If pprGra.DialogResult = Windows.Forms.DialogResult.Yes Then
            CadDisegnaTutto()
            If Not ControllaGradonatura(gp_graind) Then
                MessageBox.Show("Posizione della gradonatura " + gp_granom(gp_graind) + " non valida." _
                                + vbCrLf + "Non verrà considerata in fase di calcolo.", g_dp.TitoloProg, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Posizione della gradonatura " + gp_granom(gp_graind) + " valida." _
                                + vbCrLf + "Verrà considerata in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, _
                                MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backup before deletion, then redraw so the removed element at gp_graind disappears.
    ''' </summary>
    Private Sub CancellaGradonaturaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancellaGradonaturaToolStripMenuItem.Click
        BackUpCrea()
        CancellaGradonatura(gp_graind)
        CadDisegnaTutto()
    End Sub

    ''' <summary>
    ''' Only a Yes result redraws. No validity check is run for this element kind.
    ''' </summary>
    Private Sub ProprietàPalificataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàPalificataToolStripMenuItem.Click
        Dim PuntoC As New G2dPunto(Control.MousePosition.X, Control.MousePosition.Y)

        Dim pprPal As New ProprPalificata
        With pprPal
            .StartPosition = FormStartPosition.Manual
            .Location = New System.Drawing.Point(PuntoC.x, PuntoC.y)
            .ShowDialog(Me)
        End With

        If pprPal.DialogResult = Windows.Forms.DialogResult.Yes Then
            CadDisegnaTutto()
        End If
    End Sub

    ''' <summary>
    ''' Backup, delete the element at gp_palind, redraw; the order matters because the backup must
    ''' capture the element before it is removed.
    ''' </summary>
    Private Sub CancellaPalificataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancellaPalificataToolStripMenuItem.Click
        BackUpCrea()
        CancellaPalificata(gp_palind)
        CadDisegnaTutto()
    End Sub

    ''' <summary>
    ''' A Yes result redraws and then reports the result of ControllaRinterro for the element at
    ''' gp_rinind.
    ''' </summary>
    Private Sub ProprietàRinterroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàRinterroToolStripMenuItem.Click
        Dim PuntoC As New G2dPunto(Control.MousePosition.X, Control.MousePosition.Y)

        Dim pprRin As New ProprRinterro
        With pprRin
            .StartPosition = FormStartPosition.Manual
            .Location = New System.Drawing.Point(PuntoC.x, PuntoC.y)
            .ShowDialog(Me)
        End With

        If pprRin.DialogResult = Windows.Forms.DialogResult.Yes Then
            CadDisegnaTutto()
            If Not ControllaRinterro(gp_rinind) Then
                MessageBox.Show("Posizione del rinterro " + gp_rinnom(gp_rinind) + " non valida." _
                                + vbCrLf + "Non verrà considerato in fase di calcolo.", g_dp.TitoloProg, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Posizione del rinterro " + gp_rinnom(gp_rinind) + " valida." _
                                + vbCrLf + "Verrà considerato in fase di calcolo.", g_dp.TitoloProg, MessageBoxButtons.OK, _
                                MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backup, delete the element at gp_rinind, redraw.
    ''' </summary>
    Private Sub CancellaRinterroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancellaRinterroToolStripMenuItem.Click
        BackUpCrea()
        CancellaRinterro(gp_rinind)
        CadDisegnaTutto()
    End Sub

    ''' <summary>
    ''' This dialog is shown without an owner and is not placed at the cursor. Unlike the Propr
    ''' dialogs, it signals acceptance with OK.
    ''' </summary>
    Private Sub ProprietàFaldaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàFaldaToolStripMenuItem.Click
        Dim fal As New Falda

        fal.ShowDialog()

        If fal.DialogResult = Windows.Forms.DialogResult.OK Then
            CadDisegnaTutto()
        End If
    End Sub

    ''' <summary>
    ''' Cancel aborts everything; Yes saves first; No skips saving but still discards the current
    ''' data below. When the current name equals the literal new-file name, the save goes through
    ''' ProgSalvaFileConNome and the SaveFileDialog. Any other name is written in place by
    ''' FileSalva, and DatiModificati is cleared here. backUpEliminaTutti runs only on the Yes path.
    ''' </summary>
    Private Sub NuovoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NuovoToolStripMenuItem.Click
        Dim messaggio As DialogResult
        messaggio = MessageBox.Show("Salvare le mofiche a " + g_dp.NomeFile + "?", g_dp.TitoloProg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        If messaggio = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If messaggio = Windows.Forms.DialogResult.Yes Then
            'gestisci salvataggio
            If g_dp.NomeFile = "gs_nuovo.gst" Then
                g_dp.ProgSalvaFileConNome(SaveFileDialog1, AddressOf FileSalva, True)
            Else
                Call FileSalva(g_dp.NomeFile)
                g_dp.DatiModificati = False
            End If

            backUpEliminaTutti()
        End If

        ' GeneraDatiEsempio replaces the whole model whether or not it was saved. The redraw, the
        ' hidden cb_metodi and the reset status text then match a model with no standard chosen.
        Call GeneraDatiEsempio()
        CadDisegnaTutto()
        cb_metodi.Visible = False

        sb_pan1.Text = "Nessuna normativa selezionata"
        Me.Text = g_dp.IntestazioneProgramma()
    End Sub

    ''' <summary>
    ''' The toolbar version of the New command follows the same sequence. It compares the file name
    ''' with g_dp.NomeNuovoFile to decide between save-as and saving in place.
    ''' </summary>
    Private Sub Nuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Nuovo.Click
        Dim messaggio As DialogResult
        messaggio = MessageBox.Show("Salvare le mofiche a " + g_dp.NomeFile + "?", g_dp.TitoloProg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        If messaggio = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If messaggio = Windows.Forms.DialogResult.Yes Then
            'gestisci salvataggio
            If g_dp.NomeFile = g_dp.NomeNuovoFile Then
                g_dp.ProgSalvaFileConNome(SaveFileDialog1, AddressOf FileSalva, True)
            Else
                Call FileSalva(g_dp.NomeFile)
                g_dp.DatiModificati = False
            End If

            backUpEliminaTutti()
        End If

        Call GeneraDatiEsempio()
        CadDisegnaTutto()
        cb_metodi.Visible = False

        sb_pan1.Text = "Nessuna normativa selezionata"
        Me.Text = g_dp.IntestazioneProgramma()
    End Sub

    ''' <summary>
    ''' DatiModificati is forced True before ProgApriFile is called. That call also receives the
    ''' SaveFileDialog and FileSalva, and its Boolean result gates every refresh below; on False the
    ''' form is left as it was.
    ''' </summary>
    Private Sub ApriToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApriToolStripMenuItem.Click
        Dim result As Boolean

        g_dp.DatiModificati = True
        result = g_dp.ProgApriFile(OpenFileDialog1, SaveFileDialog1, AddressOf FileApri, AddressOf FileSalva, True, True)

        If result Then
            Me.Text = g_dp.IntestazioneProgramma()
            ' CadSospendiDisegno is set True around CadImpostaScala and back to False before the
            ' single full redraw with True. The same bracket appears in
            ' InserimentoStratiToolStripMenuItem_Click.
            m_minicad.CadSospendiDisegno = True
            CadImpostaScala()
            m_minicad.CadSospendiDisegno = False
            CadDisegnaTutto(True)
            ' A freshly opened file starts with gp_calces False, so the edit handlers skip the
            ' recalculation prompt afterwards.
            gp_calces = False
            cb_metodi.Visible = False
            ' Maps each Norma value to its status text, and any other value shows that none is
            ' selected. The same block appears in Apri_Click and NormativaToolStripMenuItem_Click,
            ' so a new Norma value must be added in all three places.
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

    ''' <summary>
    ''' Toolbar Open button; it repeats the menu sequence exactly, including forcing DatiModificati
    ''' before ProgApriFile.
    ''' </summary>
    Private Sub Apri_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Apri.Click
        Dim result As Boolean

        g_dp.DatiModificati = True
        result = g_dp.ProgApriFile(OpenFileDialog1, SaveFileDialog1, AddressOf FileApri, AddressOf FileSalva, True, True)

        If result Then
            Me.Text = g_dp.IntestazioneProgramma()
            m_minicad.CadSospendiDisegno = True
            CadImpostaScala()
            m_minicad.CadSospendiDisegno = False
            CadDisegnaTutto(True)
            gp_calces = False
            cb_metodi.Visible = False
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

    ''' <summary>
    ''' The window title is rebuilt only when the save-as succeeds, since that is the path on which
    ''' the file name can change.
    ''' </summary>
    Private Sub SalvaConNomeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SalvaConNomeToolStripMenuItem.Click
        Dim resbool As Boolean

        resbool = g_dp.ProgSalvaFileConNome(SaveFileDialog1, AddressOf FileSalva, True)
        If resbool Then Me.Text = g_dp.IntestazioneProgramma()
    End Sub

    ''' <summary>
    ''' Plain save through g_dp; the title is not refreshed here.
    ''' </summary>
    Private Sub SalvaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SalvaToolStripMenuItem.Click
        g_dp.ProgSalvaFile(SaveFileDialog1, AddressOf FileSalva, True)
    End Sub

    ''' <summary>
    ''' Toolbar Save button, same call as the menu item.
    ''' </summary>
    Private Sub Salva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Salva.Click
        g_dp.ProgSalvaFile(SaveFileDialog1, AddressOf FileSalva, True)
    End Sub

    ''' <summary>
    ''' The background colour changes only when the colour dialog returns OK.
    ''' </summary>
    Private Sub ColoreSfondoToolStripMenuItem_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles ColoreSfondoToolStripMenuItem.Click
        If dlg_colore.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.BackColor = dlg_colore.Color
        End If
    End Sub

    Private Sub ChiudiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChiudiToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Modal dialog with no result check and no redraw afterwards.
    ''' </summary>
    Private Sub GeneraliToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GeneraliToolStripMenuItem.Click
        Dim datgen As New DatiGenerali

        datgen.ShowDialog(Me)
    End Sub

    Private Sub DatiGenerali_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DatiGenerali.Click
        Call GeneraliToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The dialog opens at a fixed point, 100 by 100 pixels from the screen origin. The status text
    ''' is rewritten from gp_norma regardless of how the dialog closed, so it always reflects the
    ''' current value.
    ''' </summary>
    Private Sub NormativaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NormativaToolStripMenuItem.Click
        Dim nor As New Normativa

        With nor
            .StartPosition = FormStartPosition.Manual
            .Location = New System.Drawing.Point(100, 100)
            .ShowDialog(Me)
        End With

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

    End Sub

    Private Sub Normativa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Normativa.Click
        Call NormativaToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The backup is taken before the prompt. With gp_calces set, a Yes clears gp_calces and the
    ''' results and redraws before the dialog opens, while a No leaves with nothing changed.
    ''' </summary>
    Private Sub InserimentoStratiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InserimentoStratiToolStripMenuItem.Click
        Dim ris As DialogResult

        BackUpCrea()
        If gp_calces Then
            ris = MessageBox.Show("Modificando gli strati dovrà essere ripetuto il calcolo" + vbCrLf + "del fattore di sicurezza. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ris = Windows.Forms.DialogResult.Yes Then
                'cancella calcoli precedenti
                gp_calces = False
                CancellaRisultati(True)
                CadDisegnaTutto()
            ElseIf ris = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        Dim instra As New InserimentoStrati
        With instra
            .StartPosition = FormStartPosition.Manual
            .Location = New System.Drawing.Point(100, 100)
            .ShowDialog(Me)
        End With
        ' Each dialog result leads to a different action. OK with gp_profil set to impcoord,
        ' inscoord or impdiseg rescales and redraws. Retry starts interactive drawing of a strato.
        ' Abort restores the previous state through RipristinaPendio. Any other result does
        ' nothing.
        If instra.DialogResult = Windows.Forms.DialogResult.OK Then
            If gp_profil = InserimStrati.impcoord Or gp_profil = InserimStrati.inscoord Then
                m_minicad.CadSospendiDisegno = True
                CadImpostaScala()
                m_minicad.CadSospendiDisegno = False
                CadDisegnaTutto()
            ElseIf gp_profil = InserimStrati.impdiseg Then
                ' In demo mode, the impdiseg path also clears gp_caratt(0), the same flag
                ' EliminaCarichiToolStripMenuItem_Click uses to treat the first load as absent.
                If g_dp.DemoAttiva Then
                    gp_caratt(0) = False
                End If
                m_minicad.CadSospendiDisegno = True
                CadImpostaScala()
                m_minicad.CadSospendiDisegno = False
                CadDisegnaTutto()
            End If
        ElseIf instra.DialogResult = Windows.Forms.DialogResult.Retry Then
            ' In demo mode, drawing is refused once gp_numstra exceeds 1. For example, with
            ' gp_numstra = 1 a second strato can still be drawn, but with 2 the warning appears
            ' and FunzAvvia is never reached.
            If g_dp.DemoAttiva Then
                If gp_numstra > 1 Then
                    MessageBox.Show("In versione demo non è possibile inserire" + vbCrLf + "più di due strati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            ' FunzAvvia receives the function number for the polyline drawing, and this handler
            ' performs no redraw of its own after it.
            Call FunzAvvia(NumeroFunzione.DisegnaStratoPolilinea)

        ElseIf instra.DialogResult = Windows.Forms.DialogResult.Abort Then
            Call RipristinaPendio()
            CadDisegnaTutto()
        End If
    End Sub

    ''' <summary>
    ''' Toolbar button forwarding to the menu handler, so both share the same prompts and demo
    ''' limits.
    ''' </summary>
    Private Sub InserimentoStrati_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InserimentoStrati.Click
        Call InserimentoStratiToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' With no strati defined, the handler stops before the backup. OK redraws, and Retry starts
    ''' interactive drawing of the falda polyline through FunzAvvia.
    ''' </summary>
    Private Sub InserimentoFaldaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InserimentoFaldaToolStripMenuItem.Click
        If gp_numstra <= 0 Then
            MessageBox.Show("Non sono stati inseriti strati! Scegliere la modalità" + vbCrLf + "di inserimento tramite Inserimento strati", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        BackUpCrea()
        Dim fal As New Falda
        fal.ShowDialog()

        If fal.DialogResult = Windows.Forms.DialogResult.OK Then
            CadDisegnaTutto()
        ElseIf fal.DialogResult = Windows.Forms.DialogResult.Retry Then
            Call FunzAvvia(NumeroFunzione.DisegnaFaldaPolilinea)
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub Falda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Falda.Click
        Call InserimentoFaldaToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The guard and backup come before the recalculation prompt. Once past the prompt, the drawing
    ''' is redrawn after the dialog closes whatever its result, because the dialog result is not
    ''' checked.
    ''' </summary>
    Private Sub CoordinateStratiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CoordinateStratiToolStripMenuItem.Click
        If gp_numstra <= 0 Then
            MessageBox.Show("Non sono stati inseriti strati! Scegliere la modalità" + vbCrLf + "di inserimento tramite Inserimento strati", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        BackUpCrea()
        Dim ris As DialogResult
        If gp_calces Then
            ris = MessageBox.Show("Modificando gli strati dovrà essere ripetuto il calcolo" + vbCrLf + "del fattore di sicurezza. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ris = Windows.Forms.DialogResult.Yes Then
                'cancella calcoli precedenti
                gp_calces = False
                CancellaRisultati(True)
            ElseIf ris = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        Dim coorstr As New CoordinateStrati
        coorstr.ShowDialog(Me)
        CadDisegnaTutto()
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub CoordinateStrati_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CoordinateStrati.Click
        Call CoordinateStratiToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same sequence as CoordinateStrati: strati guard, backup, prompt when gp_calces is set, then
    ''' an unconditional redraw after the dialog.
    ''' </summary>
    Private Sub CoordinateFaldaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CoordinateFaldaToolStripMenuItem.Click
        If gp_numstra <= 0 Then
            MessageBox.Show("Non sono stati inseriti strati! Scegliere la modalità" + vbCrLf + "di inserimento tramite Inserimento strati", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        BackUpCrea()
        Dim ris As DialogResult
        If gp_calces Then
            ris = MessageBox.Show("Modificando la falda dovrà essere ripetuto il calcolo" + vbCrLf + "del fattore di sicurezza. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ris = Windows.Forms.DialogResult.Yes Then
                'cancella calcoli precedenti
                gp_calces = False
                CancellaRisultati(True)
            ElseIf ris = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        Dim coorfal As New CoordinateFalda
        coorfal.ShowDialog(Me)
        CadDisegnaTutto()
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub CoordinateFalda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CoordinateFalda.Click
        Call CoordinateFaldaToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Only an OK result redraws; there is no backup or recalculation prompt on this path.
    ''' </summary>
    Private Sub ProprietàTerreniToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàTerreniToolStripMenuItem.Click
        Dim prtr As New ProprietàTerr
        prtr.ShowDialog(Me)

        If prtr.DialogResult = Windows.Forms.DialogResult.OK Then
            CadDisegnaTutto()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub ProprietàTerreni_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ProprietàTerreni.Click
        Call ProprietàTerreniToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The dialog is refused when gp_numstra is 0 or less. Otherwise AssegnaTerreno opens modeless,
    ''' and because it is added as an owned form it stays above this form and closes with it. This
    ''' handler does not redraw; any redraw is left to that form.
    ''' </summary>
    Private Sub AssegnaProprietàToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AssegnaProprietàToolStripMenuItem.Click
        If gp_numstra <= 0 Then
            MessageBox.Show("Impossibile attivare questa funzione" + vbCrLf + "poichè non sono stati inseriti strati!", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim astp As New AssegnaTerreno
        Call Me.AddOwnedForm(astp)
        astp.Show()
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub AssegnaProprietà_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AssegnaProprietà.Click
        Call AssegnaProprietàToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Loads need strati, and demo mode blocks them entirely. m_prc is set to this form before the
    ''' modal dialog opens, so the dialog holds a reference back to it. Retry starts interactive
    ''' drawing only when gp_inserx at gp_carsel is 1; any other value does nothing. OK redraws.
    ''' </summary>
    Private Sub CarichiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CarichiToolStripMenuItem.Click
        If gp_numstra <= 0 Then
            MessageBox.Show("Impossibile inserire carichi perchè" + vbCrLf + "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If g_dp.DemoAttiva Then
            MessageBox.Show("Inserimento dei carichi non possibile" + vbCrLf + "in questa versione DEMO.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim carico As New Carichi
        carico.m_prc = Me
        carico.ShowDialog()

        If carico.DialogResult = Windows.Forms.DialogResult.Retry Then
            If gp_inserx(gp_carsel) = 1 Then
                Call FunzAvvia(NumeroFunzione.DisegnaCarico)
            End If
        ElseIf carico.DialogResult = Windows.Forms.DialogResult.OK Then
            CadDisegnaTutto()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub Carichi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Carichi.Click
        Call CarichiToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' gp_numcar = 1 with gp_caratt(0) False is the placeholder state built by
    ''' CancellaCaricoToolStripMenuItem_Click, so it counts as no loads. With gp_calces set, a Yes
    ''' clears results and redraws before starting the interactive delete through FunzAvvia, while a
    ''' No leaves. Without gp_calces, the delete starts directly. No backup is taken on this path.
    ''' </summary>
    Private Sub EliminaCarichiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EliminaCarichiToolStripMenuItem.Click
        Dim ris As DialogResult

        If gp_numcar = 1 And gp_caratt(0) = False Then
            MessageBox.Show("Non sono stati definiti carichi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If gp_calces Then
            ris = MessageBox.Show("Eliminando un carico dovrà essere ripetuto il calcolo" + vbCrLf + "del fattore di sicurezza. Continuare?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ris = Windows.Forms.DialogResult.Yes Then
                'cancella calcoli precedenti
                CancellaRisultati(True)
                CadDisegnaTutto()
                Call FunzAvvia(NumeroFunzione.CancellaCarico)
            ElseIf ris = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        Else
            Call FunzAvvia(NumeroFunzione.CancellaCarico)
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub EliminaCarichi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EliminaCarichi.Click
        Call EliminaCarichiToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A new Interventi instance replaces whatever of_int held and is shown modeless as an owned
    ''' form. Because of_int carries the Handles clause below, it must be a WithEvents field, and
    ''' assigning it wires the FormClosed handler to the new instance.
    ''' </summary>
    Private Sub InterventiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InterventiToolStripMenuItem.Click
        If gp_numstra <= 0 Then
            MessageBox.Show("Impossibile inserire interventi perchè" + vbCrLf + "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        of_int = New Interventi
        Me.AddOwnedForm(of_int)
        of_int.Show()
    End Sub

    ''' <summary>
    ''' Forwards to the menu handler.
    ''' </summary>
    Private Sub Interventi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Interventi.Click
        Call InterventiToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Ownership is removed first. Setting the WithEvents field to Nothing then also detaches the
    ''' Handles wiring from the closed instance. The Or test evaluates all five counts, and any one
    ''' above zero triggers the redraw.
    ''' </summary>
    Private Sub of_int_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles of_int.FormClosed
        'se gradonature o/e muri o/e terre armate o/e rinterri o/e palificate
        'sono presenti le DISEGNA egualmente evitando lo zoom (falso)
        RemoveOwnedForm(of_int)
        of_int = Nothing
        If gp_nmur > 0 Or gp_ntir > 0 Or gp_nter > 0 Or gp_ngra > 0 Or gp_npal > 0 Then
            CadDisegnaTutto()
        End If
    End Sub

End Class
