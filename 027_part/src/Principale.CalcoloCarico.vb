' Handles the fuel grid, the area field, the surface-class radio buttons and the calculate button
' of the main form. It turns their inputs into the nominal fire load, the reduction factor and the
' design fire load, and shows each in a label. Fuel edits write into the parallel com_c* arrays.
' b_calcola computes the nominal load and sets cn_calces. After that, the design load is computed
' only while none of lb_delta1, lb_delta2 or lb_deltan shows the "d" placeholder. Label texts
' double as state: "d" marks an unset factor, "q" an uncomputed load, and ScriviRisultati reads
' lb_carico.Text to decide whether to print results.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region " Eventi Griglia "
    Private Sub gri_combustibili_ISGriMouseDoubleClick(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriMouseDoubleClickEventArgs) Handles gri_combustibili.ISGriMouseDoubleClick
        ' b_eventoff suppresses the handler while it is set, so programmatic grid updates do not
        ' open dialogs.
        If b_eventoff Then Exit Sub
        ' The clicked row is stored in com_cselez before any dialog opens; it is set even for
        ' columns 2 and 5, which open nothing.
        com_cselez = e.IRig
        Select Case e.ICol
            Case 0
                ' Columns 0 and 1 both open the same PotereCalorifico dialog.
                Dim frmm As New PotereCalorifico
                frmm.StartPosition = FormStartPosition.Manual
                Dim ptlocal As Point
                ptlocal = Me.Location
                ' The dialog is placed at the main form's top-left corner, moved up by 50 pixels;
                ' StartPosition Manual is needed for Location to take effect.
                ptlocal.Y = ptlocal.Y - 50
                frmm.Location = ptlocal
                ' OK refreshes the grid from the arrays through AggiornaTabella; No leaves at
                ' once; any other result falls out of the Select with nothing refreshed.
                Select Case frmm.ShowDialog(Me)
                    Case System.Windows.Forms.DialogResult.OK
                        AggiornaTabella()
                    Case System.Windows.Forms.DialogResult.No
                        Exit Sub
                End Select
            Case 1
                Dim frmm As New PotereCalorifico
                frmm.StartPosition = FormStartPosition.Manual
                Dim ptlocal As Point
                ptlocal = Me.Location
                ptlocal.Y = ptlocal.Y - 50
                frmm.Location = ptlocal
                Select Case frmm.ShowDialog(Me)
                    Case System.Windows.Forms.DialogResult.OK
                        AggiornaTabella()
                    Case System.Windows.Forms.DialogResult.No
                        Exit Sub
                End Select
            Case 2
                Exit Sub
            Case 3
                ' Column 3 opens FattoreLimitaz. Its No branch is empty, so No behaves the same as
                ' a cancel.
                Dim frmm As New FattoreLimitaz
                frmm.StartPosition = FormStartPosition.Manual
                Dim ptlocal As Point
                ptlocal = Me.Location
                ptlocal.Y = ptlocal.Y - 50
                frmm.Location = ptlocal
                Select Case frmm.ShowDialog(Me)
                    Case System.Windows.Forms.DialogResult.OK
                        AggiornaTabella()
                    Case System.Windows.Forms.DialogResult.No
                End Select
            Case 4
                ' Column 4 opens FattorePartecipaz, with the same placement and result handling as
                ' column 3.
                Dim frmm As New FattorePartecipaz
                frmm.StartPosition = FormStartPosition.Manual
                Dim ptlocal As Point
                ptlocal = Me.Location
                ptlocal.Y = ptlocal.Y - 50
                frmm.Location = ptlocal
                Select Case frmm.ShowDialog(Me)
                    Case System.Windows.Forms.DialogResult.OK
                        AggiornaTabella()
                    Case System.Windows.Forms.DialogResult.No
                End Select
            Case 5
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Validates an in-grid edit column by column. A value is written into the row's array slot
    ''' only when accepted, and ConsentiModifica tells the grid whether to keep the new text.
    ''' </summary>
    Private Sub gri_combustibili_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_combustibili.ISGriTextChanging
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' An empty fuel name is refused, so every entry keeps a non-empty name.
                If e.ValoreStringaNuovo.Length > 0 Then
                    com_cnome(e.IRig) = e.ValoreStringaNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Columns 1 and 2 accept zero and any positive number; negatives are rejected and
                ' the array keeps its old value.
                If e.ValoreNumeroNuovo >= 0 Then
                    com_cpoter(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 2
                If e.ValoreNumeroNuovo >= 0 Then
                    com_cmassa(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 3
                ' Only the exact values 0, 0.85 and 1 pass. For example, typing 0.9 is refused and
                ' com_climit keeps its previous value.
                If e.ValoreNumeroNuovo = 0 Or e.ValoreNumeroNuovo = 0.85 Or e.ValoreNumeroNuovo = 1 Then
                    com_climit(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 4
                ' Only 0.8 or 1 pass for com_cparte; anything else, 0 included, is refused.
                If e.ValoreNumeroNuovo = 0.8 Or e.ValoreNumeroNuovo = 1 Then
                    com_cparte(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 5
                ' The count must be positive. CInt then rounds to the nearest integer with ties
                ' going to even, so 2.5 stores 2 and 0.4 stores 0.
                If e.ValoreNumeroNuovo > 0 Then
                    com_cnumog(e.IRig) = CInt(e.ValoreNumeroNuovo)
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                ' Columns past 5 are never editable.
                e.ConsentiModifica = False
        End Select
        ' Any edit made after a calculation puts the nominal-load display back to its placeholder,
        ' so a stale value is never shown. cn_calces is cleared, so the stale value is not reused.
        If cn_calces Then
            cn_calces = False
            txt_cariconom.Text = "0"
            lb_carnom.Text = "q"
            lb_carnom.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
            lb_carnom_ped.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a fuel entry, then refreshes the grid, clears any computed nominal load and rewrites
    ''' the result text.
    ''' </summary>
    Private Sub b_aggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_aggiungi.Click
        Dim i As Integer
        Dim j As Integer
        ' The backup is taken before the limit check, so it is also taken when the add is refused.
        BackUpCrea()
        ' 200 is the cap on com_ncombu; at that count nothing is added.
        If com_ncombu = 200 Then
            MessageBox.Show("Raggiunto il numero limite di combustibili.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            ' A positive GriSelRighe result hands the add to AggiungiCombustibile, with i passed
            ' as its index. Otherwise a new entry is appended at the end.
            If gri_combustibili.GriSelRighe(i, j) > 0 Then
                AggiungiCombustibile(i)
            Else
                ' The appended entry copies every value from the last existing one and only gets a
                ' new name. For example, with 3 fuels, slot 3 is named "Combustibile 4" and copies
                ' slot 2. This needs com_ncombu to be at least 1.
                com_cnome(com_ncombu) = "Combustibile " & (com_ncombu + 1)
                com_cnumog(com_ncombu) = com_cnumog(com_ncombu - 1)
                com_cmassa(com_ncombu) = com_cmassa(com_ncombu - 1)
                com_cpoter(com_ncombu) = com_cpoter(com_ncombu - 1)
                com_cparte(com_ncombu) = com_cparte(com_ncombu - 1)
                com_climit(com_ncombu) = com_climit(com_ncombu - 1)
                com_ncombu += 1
            End If
        End If
        AggiornaTabella()
        gri_combustibili.Invalidate()
        ' Same reset as in the text-change handler: a changed fuel list makes the shown nominal
        ' load out of date.
        If cn_calces Then
            cn_calces = False
            txt_cariconom.Text = "0"
            lb_carnom.Text = "q"
            lb_carnom.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
            lb_carnom_ped.Visible = True
        End If
        ScriviRisultati()
    End Sub

    ''' <summary>
    ''' Removes fuel entries while keeping at least one, then refreshes the grid, clears any
    ''' computed load and rewrites the results.
    ''' </summary>
    Private Sub b_elimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_elimina.Click
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        BackUpCrea()
        If com_ncombu = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di combustibili.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            ' When GriSelRighe returns com_ncombu, the delete is refused, so the list never
            ' becomes empty.
            If gri_combustibili.GriSelRighe(i, j) = com_ncombu Then
                MessageBox.Show("Impossibile eliminare tutti i combustibili.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                If gri_combustibili.GriSelRighe(i, j) > 0 Then
                    ' EliminaCombustibile is called once per row from i to j, each time with index
                    ' i. For example, rows 2 to 4 give three calls with index 2.
                    For k = i To j
                        EliminaCombustibile(i)
                    Next
                Else
                    ' With no selection, the last entry is dropped by lowering the count; its
                    ' array slots keep their old values.
                    com_ncombu = com_ncombu - 1
                End If
            End If
        End If
        AggiornaTabella()
        gri_combustibili.Invalidate()
        If cn_calces Then
            cn_calces = False
            txt_cariconom.Text = "0"
            lb_carnom.Text = "q"
            lb_carnom.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
            lb_carnom_ped.Visible = True
        End If
        ScriviRisultati()
    End Sub
#End Region

#Region " Calcolo carico "
    ''' <summary>
    ''' Builds cn_deltan as the product of one factor per active protection measure, then shows it
    ''' in lb_deltan.
    ''' </summary>
    Public Sub CalcolaDeltan()
        cn_deltan = 1.0
        If ci_estinz Then
            If ci_estinz_acqua Then
                ' Extinguishing contributes 0.6 when ci_estinz_acqua is set and 0.8 otherwise. For
                ' example, water extinguishing plus detection (0.85) gives 0.6 × 0.85 = 0.51.
                cn_deltan = cn_deltan * 0.6
            Else
                cn_deltan = cn_deltan * 0.8
            End If
        End If
        If ci_evacua Then
            cn_deltan = cn_deltan * 0.9
        End If
        If ci_rivela Then
            cn_deltan = cn_deltan * 0.85
        End If
        If ci_squadr Then
            cn_deltan = cn_deltan * 0.9
        End If
        If ci_idrica Then
            ' The water-network measure contributes 0.9 when ci_idrica_inter is set and 0.8
            ' otherwise.
            If ci_idrica_inter Then
                cn_deltan = cn_deltan * 0.9
            Else
                cn_deltan = cn_deltan * 0.8
            End If
        End If
        If ci_percor Then
            cn_deltan = cn_deltan * 0.9
        End If
        If ci_socvvf Then
            cn_deltan = cn_deltan * 0.9
        End If
        ' ci_nessun overrides every other flag and forces the factor back to 1.
        If ci_nessun Then
            cn_deltan = 1.0
        End If
        ' Every factor is below 1, so the product stays at 1 only when no flag is set. In that
        ' case, unless ci_nessun is set, the label shows the "d" placeholder, and the design-load
        ' steps treat the factor as missing.
        If cn_deltan = 1 And ci_nessun = False Then
            lb_deltan.Text = "d"
            lb_deltan_ped.Visible = True
            lb_deltan.Location = New Point(414, 458)
        Else
            ' Two decimals, formatted by the current culture. The label moves left by 9 pixels to
            ' make room for the wider number.
            lb_deltan.Text = String.Format("{0:N2}", cn_deltan)
            lb_deltan.Location = New Point(405, 458)
            lb_deltan_ped.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Recomputes and shows the design load. This happens only after a nominal calculation
    ''' (cn_calces) and only when none of the three factor labels holds the "d" placeholder;
    ''' otherwise lb_carico goes back to "q".
    ''' </summary>
    Public Sub CalcoloRisultato()
        If cn_calces And lb_delta1.Text <> "d" And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
            CalcolaCaricoProgetto()
            lb_carico.Location = New Point(170, 458)
            lb_carico.Text = String.Format("{0:N0}", ci_carpro)
            ' A computed value is shown in Symbol 18 bold at a shifted position; the "q"
            ' placeholder uses Arial 14 with its lb_carico_ped label made visible.
            lb_carico.Font = New Font("Symbol", 18, FontStyle.Bold, GraphicsUnit.Point)
            lb_carico_ped.Visible = False
        Else
            lb_carico.Location = New Point(200, 461)
            lb_carico.Text = "q"
            lb_carico.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
            lb_carico_ped.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Writes the result text. It needs a design load in lb_carico (text not "q") and a chosen
    ''' level; otherwise it blanks the result labels.
    ''' </summary>
    Public Sub ScriviRisultati()
        If Not lb_carico.Text = "q" And Not ci_livell = Livello.nessuno Then
            lb_risul_carico.Text = "Il carico di incendio specifico di progetto è:"
            ' The value is rounded half to even, so 450.5 shows as "450 MJ/mq".
            lb_risul_valore.Text = Math.Round(ci_carpro, 0).ToString() & " MJ/mq"
            ' The class label is cleared first, so levels other than III never keep a class from
            ' an earlier result.
            lb_risultato_cl3.Text = ""
            If ci_livell = Livello.livello1 Then
                lb_risultato.Text = "Il livello I non rientra nel campo di applicazione del D.M. 09 Marzo 2007."
            ElseIf ci_livell = Livello.livello2 Then
                lb_risultato.Text = "Le classi di resistenza al fuoco per garantire il livello II sono:" & vbCrLf & "30 minuti per costruzioni ad un piano fuori terra, senza interrati." & vbCrLf & "60 minuti per costruzioni fino a due piani fuori terra e un piano interrato."
            ElseIf ci_livell = Livello.livello3 Then
                ' Level III bands are half-open, using the unrounded load: [100,200) gives 15
                ' minutes, [200,300) gives 20, and so on up to 2400 and above, which gives 240.
                ' For example, 449.6 shows "450 MJ/mq" but falls in the 30-minute band, because
                ' the band test uses 449.6 and not the rounded 450.
                If ci_carpro < 100 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "0 minuti"
                ElseIf ci_carpro >= 100 And ci_carpro < 200 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "15 minuti"
                ElseIf ci_carpro >= 200 And ci_carpro < 300 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "20 minuti"
                ElseIf ci_carpro >= 300 And ci_carpro < 450 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "30 minuti"
                ElseIf ci_carpro >= 450 And ci_carpro < 600 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "45 minuti"
                ElseIf ci_carpro >= 600 And ci_carpro < 900 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "60 minuti"
                ElseIf ci_carpro >= 900 And ci_carpro < 1200 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "90 minuti"
                ElseIf ci_carpro >= 1200 And ci_carpro < 1800 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "120 minuti"
                ElseIf ci_carpro >= 1800 And ci_carpro < 2400 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "180 minuti"
                ElseIf ci_carpro >= 2400 Then
                    lb_risultato.Text = "La classe di resistenza al fuoco per garantire il livello III è:"
                    lb_risultato_cl3.Text = "240 minuti"
                End If
            ElseIf ci_livell = Livello.livello4 Or ci_livell = Livello.livello5 Then
                lb_risultato.Text = "I livelli IV e V possono essere oggetto di specifiche richieste del committente" & vbCrLf & "o essere previsti dai capitolati tecnici di progetto." & vbCrLf & "Tali livelli possono essere richiesti dalla autorità competente per costruzioni" & vbCrLf & "destinate ad attività di particolare importanza."
            End If
        Else
            lb_risul_carico.Text = "Risultati non calcolati!"
            lb_risul_valore.Text = ""
            lb_risultato.Text = ""
            lb_risultato_cl3.Text = ""
        End If
    End Sub
#End Region

#Region " Calcolo carico nominale "
    ''' <summary>
    ''' Accepts only a positive area. The value is converted from the unit with enum value 0 to
    ''' square metres and stored in com_supcom, then AggiornaControlli runs.
    ''' </summary>
    Private Sub num_superficie_ISNumTextChanging1(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_superficie.ISNumTextChanging
        ' Any earlier error mark on the field is cleared first, so it stays only while the value
        ' is invalid.
        Err.SetError(num_superficie, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            com_supcom = MideVan.UMis.ConvertiSuperficie(e.ValoreNuovo, CType(0, MideVan.UMis.UnitaSuperficie), MideVan.UMis.UnitaSuperficie.MetroQuadro)
            AggiornaControlli()
        Else
            ' On a non-positive value, ConsentiModifica is not set here and com_supcom keeps its
            ' old value.
            Err.SetError(num_superficie, "Valore non corretto")
        End If
        ' After a calculation, any area change resets the nominal-load display to its placeholder.
        ' cn_calces is not cleared here.
        If cn_calces Then
            txt_cariconom.Text = "0"
            lb_carnom.Text = "q"
            lb_carnom.Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
            lb_carnom_ped.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Computes the nominal load, shows it, then the design load if all three factors are set, and
    ''' finally the result text.
    ''' </summary>
    Private Sub b_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_calcola.Click
        BackUpCrea()
        CalcolaCaricoNominale()
        ' cn_calces is set before the design-load step so that later factor changes can recompute
        ' the design load without another click.
        cn_calces = True
        txt_cariconom.Text = String.Format("{0:N0}", ci_carnom)
        lb_carnom.Text = String.Format("{0:N0}", ci_carnom)
        lb_carnom.Location = New Point(481, 458)
        lb_carnom.Font = New Font("Symbol", 18, FontStyle.Bold, GraphicsUnit.Point)
        lb_carnom.Text = String.Format("{0:N0}", ci_carnom)
        lb_carnom_ped.Visible = False
        ' This uses the same gating as CalcoloRisultato, but without the cn_calces test, because
        ' the flag was just set.
        If lb_delta1.Text <> "d" And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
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
        ' ScriviRisultati runs last because it reads lb_carico.Text, which the branch above has
        ' just written.
        ScriviRisultati()
    End Sub

    ''' <summary>
    ''' Picks surface class 1: sets lb_delta1 to "1.0" and ci_supcom to tipo1, highlights this
    ''' button and recomputes the design load if possible.
    ''' </summary>
    Private Sub rb_a1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1.CheckedChanged
        If b_eventoff Then Exit Sub
        If rb_a1.Checked = True Then
            BackUpCrea()
            ' Once any class is picked, lb_delta1 is no longer "d". The checks below therefore
            ' test only delta2 and deltan, plus cn_calces.
            lb_delta1.Text = "1.0"
            lb_delta1_ped.Visible = False
            ci_supcom = Superficie.tipo1
            ' The chosen button gets a semi-transparent highlight with alpha 155, and the other
            ' five are reset.
            rb_a1.BackColor = Color.FromArgb(155, 130, 255, 255)
            rb_a2.BackColor = Color.FromName("Trasparent")
            rb_a3.BackColor = Color.FromName("Trasparent")
            rb_a4.BackColor = Color.FromName("Trasparent")
            rb_a5.BackColor = Color.FromName("Trasparent")
            rb_a6.BackColor = Color.FromName("Trasparent")
            If cn_calces And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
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
        ' ScriviRisultati also runs when this button is being unchecked, because CheckedChanged
        ' fires for both states; BackUpCrea runs only on check.
        ScriviRisultati()
    End Sub

    ''' <summary>
    ''' Surface class 2 sets factor "1.2" and tipo2. The rest follows the class-1 handler.
    ''' </summary>
    Private Sub rb_a2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a2.CheckedChanged
        If b_eventoff Then Exit Sub
        If rb_a2.Checked = True Then
            BackUpCrea()
            lb_delta1.Text = "1.2"
            lb_delta1_ped.Visible = False
            ci_supcom = Superficie.tipo2
            rb_a1.BackColor = Color.FromName("Trasparent")
            rb_a2.BackColor = Color.FromArgb(155, 130, 255, 255)
            rb_a3.BackColor = Color.FromName("Trasparent")
            rb_a4.BackColor = Color.FromName("Trasparent")
            rb_a5.BackColor = Color.FromName("Trasparent")
            rb_a6.BackColor = Color.FromName("Trasparent")
            If cn_calces And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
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

    ''' <summary>
    ''' Surface class 3 sets factor "1.4" and tipo3. The rest follows the class-1 handler.
    ''' </summary>
    Private Sub rb_a3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a3.CheckedChanged
        If b_eventoff Then Exit Sub
        If rb_a3.Checked = True Then
            BackUpCrea()
            lb_delta1.Text = "1.4"
            lb_delta1_ped.Visible = False
            ci_supcom = Superficie.tipo3
            rb_a1.BackColor = Color.FromName("Trasparent")
            rb_a2.BackColor = Color.FromName("Trasparent")
            rb_a3.BackColor = Color.FromArgb(155, 130, 255, 255)
            rb_a4.BackColor = Color.FromName("Trasparent")
            rb_a5.BackColor = Color.FromName("Trasparent")
            rb_a6.BackColor = Color.FromName("Trasparent")
            If cn_calces And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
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

    ''' <summary>
    ''' Surface class 4 sets factor "1.6" and tipo4. The rest follows the class-1 handler.
    ''' </summary>
    Private Sub rb_a4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a4.CheckedChanged
        If b_eventoff Then Exit Sub
        If rb_a4.Checked = True Then
            BackUpCrea()
            lb_delta1.Text = "1.6"
            lb_delta1_ped.Visible = False
            ci_supcom = Superficie.tipo4
            rb_a1.BackColor = Color.FromName("Trasparent")
            rb_a2.BackColor = Color.FromName("Trasparent")
            rb_a3.BackColor = Color.FromName("Trasparent")
            rb_a4.BackColor = Color.FromArgb(155, 130, 255, 255)
            rb_a5.BackColor = Color.FromName("Trasparent")
            rb_a6.BackColor = Color.FromName("Trasparent")
            If cn_calces And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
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

    ''' <summary>
    ''' Surface class 5 sets factor "1.8" and tipo5. The rest follows the class-1 handler.
    ''' </summary>
    Private Sub rb_a5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a5.CheckedChanged
        If b_eventoff Then Exit Sub
        If rb_a5.Checked = True Then
            BackUpCrea()
            lb_delta1.Text = "1.8"
            lb_delta1_ped.Visible = False
            ci_supcom = Superficie.tipo5
            rb_a1.BackColor = Color.FromName("Trasparent")
            rb_a2.BackColor = Color.FromName("Trasparent")
            rb_a3.BackColor = Color.FromName("Trasparent")
            rb_a4.BackColor = Color.FromName("Trasparent")
            rb_a5.BackColor = Color.FromArgb(155, 130, 255, 255)
            rb_a6.BackColor = Color.FromName("Trasparent")
            If cn_calces And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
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

    ''' <summary>
    ''' Surface class 6 sets factor "2.0", the largest of the six, and tipo6. The rest follows the
    ''' class-1 handler.
    ''' </summary>
    Private Sub rb_a6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a6.CheckedChanged
        If b_eventoff Then Exit Sub
        If rb_a6.Checked = True Then
            BackUpCrea()
            lb_delta1.Text = "2.0"
            lb_delta1_ped.Visible = False
            ci_supcom = Superficie.tipo6
            rb_a1.BackColor = Color.FromName("Trasparent")
            rb_a2.BackColor = Color.FromName("Trasparent")
            rb_a3.BackColor = Color.FromName("Trasparent")
            rb_a4.BackColor = Color.FromName("Trasparent")
            rb_a5.BackColor = Color.FromName("Trasparent")
            rb_a6.BackColor = Color.FromArgb(155, 130, 255, 255)
            If cn_calces And lb_delta2.Text <> "d" And lb_deltan.Text <> "d" Then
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
        ' As in the other surface handlers, the result text is rewritten whether this button was
        ' checked or unchecked.
        ScriviRisultati()
    End Sub
#End Region

End Class
