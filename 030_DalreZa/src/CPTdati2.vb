''' <summary>
''' Edits the CPT sounding points kept in the shared gs_ arrays (depth gs_zcpt, qc gs_qc, fs gs_fs,
''' count gs_numcpt) through a three-column grid, together with the target depth gs_zultim and the
''' flag that enables fs. On load the whole state is copied into the bk_ fields. Grid edits, adds,
''' deletes, pastes and fills then write straight into the shared arrays, and AggiornaTabella
''' redraws the grid from them. Confirm only closes the form, while cancel copies the backup back
''' first. Grid cells hold scaled numbers, so values are multiplied when shown and divided again
''' when an edit is accepted.
''' </summary>
Public Class CPTdati2

    ''' <summary>
    ''' While True, the grid change handler returns at once, so change events raised while the grid
    ''' is being filled are not written back into the arrays; Load and the paste handler set it
    ''' around their refresh.
    ''' </summary>
    Private b_eventoff As Boolean

    ''' <summary>
    ''' Snapshot taken on load and restored by Annulla; the arrays are sized 0..2000 to match the
    ''' 2000-point limit checked elsewhere.
    ''' </summary>
    Private bk_numcpt As Integer
    Private bk_zcpt(2000) As Double
    Private bk_qc(2000) As Double
    Private bk_fs(2000) As Double
    Private bk_zultim As Double
    Private bk_cpt_attfs As Boolean

    ''' <summary>
    ''' The backup must be taken before anything else runs, so that cancel returns to the state the
    ''' form was opened with.
    ''' </summary>
    Private Sub CPTdati2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        backup_crea()
        b_eventoff = True
        '
        AggiornaControlli()
        AggiornaTabella()
        '
        b_eventoff = False
    End Sub

    ''' <summary>
    ''' Pushes gs_zultim and the fs flag into their controls and clears any error mark left on the
    ''' depth box; it is called again after each accepted depth change.
    ''' </summary>
    Public Sub AggiornaControlli()
        num_zultima.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Lunghezza)
        ' gs_zultim is kept in metres and given to the box in centimetres, e.g. -3.5 m as -350.
        num_zultima.NumValore = MideVan.UMis.ConvertiLunghezza(gs_zultim, MideVan.UMis.UnitaLunghezza.Metro, MideVan.UMis.UnitaLunghezza.Centimetro)

        err_prov.SetError(num_zultima, "")

        If gs_cpt_attfs = True Then
            cb_attivaFs.Checked = True
        Else
            cb_attivaFs.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Copies only the first gs_numcpt entries, since the code here reads entries below the current
    ''' count.
    ''' </summary>
    Private Sub backup_crea()
        bk_numcpt = gs_numcpt
        For i = 0 To gs_numcpt - 1
            bk_zcpt(i) = gs_zcpt(i)
            bk_qc(i) = gs_qc(i)
            bk_fs(i) = gs_fs(i)
        Next i
        bk_zultim = gs_zultim
        bk_cpt_attfs = gs_cpt_attfs
    End Sub

    ''' <summary>
    ''' Restores the count first, then the entries it covers, so points added during the session
    ''' fall outside the count again.
    ''' </summary>
    Private Sub backup_ripristina()
        gs_numcpt = bk_numcpt
        For i = 0 To bk_numcpt - 1
            gs_zcpt(i) = bk_zcpt(i)
            gs_qc(i) = bk_qc(i)
            gs_fs(i) = bk_fs(i)
        Next i
        gs_zultim = bk_zultim
        gs_cpt_attfs = bk_cpt_attfs
    End Sub

    ''' <summary>
    ''' Rebuilds the column layout only when the grid size no longer matches gs_numcpt × 3, then
    ''' always reapplies the fs column state and rewrites every row's title and values.
    ''' </summary>
    Private Sub AggiornaTabella()
        Const _COLL_NOME = 0
        Const _COLL_FIL = 1
        Const _COLL_TIMB = 2
        '
        Dim count As Integer
        '
        If gri_cpt.GriNumRig <> gs_numcpt Or gri_cpt.GriNumCol <> 3 Then
            ' Setting GriImposta with a new size resets the grid, which is why the headings below
            ' are written again inside this branch.
            gri_cpt.GriTitoloRigAlt = 24
            gri_cpt.GriTitoloColLar = 60
            gri_cpt.GriImposta(gs_numcpt, 3, False)
            ' Ricrea le intestazioni
            With gri_cpt.GriTitoloColonne
                .Item(_COLL_NOME).Larghezza = 71
                .Item(_COLL_NOME).ColSfondo = Color.FromArgb(&HFFE8FFE8)
                .Item(_COLL_NOME).Titolo = "Z"
                .Item(_COLL_NOME).Descrizione = "|Profondità sondaggio|"
                .Item(_COLL_NOME).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
                .Item(_COLL_NOME).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
                .Item(_COLL_NOME).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Lunghezza)
                .Item(_COLL_NOME).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Commerciale
                .Item(_COLL_NOME).TipoDatoOpzioniNumero.Decimali = 2
                '
                .Item(_COLL_FIL).Larghezza = 71
                .Item(_COLL_FIL).ColSfondo = Color.FromArgb(&HFFE8FFE8)
                .Item(_COLL_FIL).Titolo = "qc"
                .Item(_COLL_FIL).Descrizione = "|Resistenza alla punta|"
                .Item(_COLL_FIL).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
                .Item(_COLL_FIL).TipoDatoGrandezza = MideVan.UMisGrandezza.Pressione
                .Item(_COLL_FIL).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Pressione)
                .Item(_COLL_FIL).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Commerciale
                .Item(_COLL_FIL).TipoDatoOpzioniNumero.Decimali = 3
                '
                .Item(_COLL_TIMB).Larghezza = 71
                .Item(_COLL_TIMB).ColSfondo = Color.FromArgb(&HFFE8FFE8)
                .Item(_COLL_TIMB).Titolo = "fs"
                .Item(_COLL_TIMB).Descrizione = "|Resistenza laterale|"
                .Item(_COLL_TIMB).TipoDato = MideVan.CtrGriStringhe.TabTipoDato.Numero
                .Item(_COLL_TIMB).TipoDatoGrandezza = MideVan.UMisGrandezza.Pressione
                .Item(_COLL_TIMB).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Pressione)
                .Item(_COLL_TIMB).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Commerciale
                .Item(_COLL_TIMB).TipoDatoOpzioniNumero.Decimali = 3
            End With
        End If

        ' With fs disabled, column 2 becomes read-only and grey, so the change handler's fs case
        ' cannot be reached from the grid.
        If gs_cpt_attfs = False Then
            gri_cpt.GriTitoloColonne(2).SolaLettura = True
            gri_cpt.GriTitoloColonne(2).ColSfondo = Color.Gray
        Else
            gri_cpt.GriTitoloColonne(2).SolaLettura = False
            gri_cpt.GriTitoloColonne(2).ColSfondo = Color.FromArgb(&HFFE8FFE8)
        End If

        ' Ricrea i dati
        For count = 0 To gs_numcpt - 1
            With gri_cpt.GriTitoloRighe(count)
                .ColSfondo = Color.FromArgb(&HFFE8FFE8)
                .Titolo = count + 1
                .Descrizione = "Punto " & count + 1
            End With
            ' The grid takes depth ×100 and qc, fs ×10, e.g. a stored depth of -1.25 goes in as -125
            ' and a qc of 2.5 as 25.
            gri_cpt.GriValoreNumero(count, _COLL_NOME) = gs_zcpt(count) * 100
            gri_cpt.GriValoreNumero(count, _COLL_FIL) = gs_qc(count) * 10
            gri_cpt.GriValoreNumero(count, _COLL_TIMB) = gs_fs(count) * 10
        Next
        ' The label shows the current point count after every refresh.
        NumeroDati.Text = "Il numero di prove eseguite è: " & gs_numcpt
    End Sub

    ''' <summary>
    ''' Validates each cell edit and, when accepted, stores the value back in storage units by
    ''' undoing the display scaling.
    ''' </summary>
    Private Sub gri_cpt_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_cpt.ISGriTextChanging
        If b_eventoff = True Then Exit Sub

        ' Effettua controlli sul tipo di valore
        Select Case e.ICol

            Case 0 ' "Z"
                ' Depths must be zero or negative; for example, entering -150 stores -1.5, while
                ' entering 20 is refused and the array keeps its old value.
                If e.ValoreNumeroNuovo <= 0 Then
                    gs_zcpt(e.IRig) = e.ValoreNumeroNuovo / 100
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            Case 1 ' "qc"
                ' qc and fs accept zero or positive numbers only; for example, 25 stores 2.5.
                If e.ValoreNumeroNuovo >= 0 Then
                    gs_qc(e.IRig) = e.ValoreNumeroNuovo / 10
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            Case 2 ' "fs"
                If e.ValoreNumeroNuovo >= 0 Then
                    gs_fs(e.IRig) = e.ValoreNumeroNuovo / 10
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            ' Any other column index is refused outright.
            Case Else
                e.ConsentiModifica = False

        End Select
    End Sub

    ''' <summary>
    ''' Adds one point, either through AggiungiSondaggioCpt at the first selected row or, with no
    ''' selection, appended after the last point.
    ''' </summary>
    Private Sub bt_aggpunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_aggpunto.Click
        ' 2000 is the array capacity shared with the paste and fill routines.
        If gs_numcpt = 2000 Then
            MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        '
        Dim selriga As Integer
        Dim selcolonna As Integer
        '
        Dim selezione As Integer
        '
        selezione = gri_cpt.GriSelRighe(selriga, selcolonna)
        If selezione > 0 Then
            AggiungiSondaggioCpt(selriga)
        Else
            ' Appends one step deeper than the last point and copies its qc and fs; for example,
            ' with a last depth of -2.0 and gs_pasprv of 0.2, the new depth is -2.2. This reads
            ' index gs_numcpt - 1, which relies on at least one point existing.
            gs_zcpt(gs_numcpt) = gs_zcpt(gs_numcpt - 1) - gs_pasprv
            gs_qc(gs_numcpt) = gs_qc(gs_numcpt - 1)
            gs_fs(gs_numcpt) = gs_fs(gs_numcpt - 1)
            gs_numcpt = gs_numcpt + 1
        End If
        '
        AggiornaTabella()
        gri_cpt.Invalidate()
    End Sub

    ''' <summary>
    ''' Removes the selected rows, or the last point when nothing is selected, keeping at least one
    ''' point.
    ''' </summary>
    Private Sub bt_elipunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elipunto.Click
        ' Refusing to drop the last remaining point keeps gs_numcpt at 1 or more, which the append
        ' and fill routines need when they read index gs_numcpt - 1.
        If gs_numcpt = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        '
        Dim selriga As Integer
        Dim selcolonna As Integer
        '
        Dim selezione As Integer
        '
        Dim i As Integer
        Dim j As Integer
        '
        selezione = gri_cpt.GriSelRighe(selriga, selcolonna)
        If selezione = gs_numcpt Then
            MessageBox.Show("Impossibile eliminare tutti i sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            For i = gs_numcpt To 2 Step -1
                EliminaSondaggioCpt(i)
            Next i
        Else
            If gri_cpt.GriSelRighe(selriga, selcolonna) > 0 Then
                For j = selriga To selcolonna
                    EliminaSondaggioCpt(selriga)
                Next j
            Else
                ' Without a selection, the last point is dropped just by lowering the count; its
                ' values stay in the arrays beyond the count.
                gs_numcpt = gs_numcpt - 1
            End If
        End If
        '
        AggiornaTabella()
        gri_cpt.Invalidate()
    End Sub

    ''' <summary>
    ''' Any exception from the paste, for example a cell that Double.Parse cannot read, is reported
    ''' here, and the grid is refreshed in every case.
    ''' </summary>
    Private Sub Incolla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Incolla.Click
        Try
            IncollaExcel()
        Catch ex As Exception
            MessageBox.Show("Errore nella trasposizione dati, controllare i dati da Excel.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The refresh is wrapped in b_eventoff so that writing the pasted values into the grid
        ' does not feed them back through the change handler.
        b_eventoff = True
        AggiornaTabella()
        b_eventoff = False
    End Sub

    ''' <summary>
    ''' Replaces all points with a clipboard CSV block of exactly three columns in grid units,
    ''' dividing depth by 100 and qc and fs by 10.
    ''' </summary>
    Private Sub IncollaExcel()
        Dim i As Integer
        Dim cols, rows As Integer
        Dim datimix(,) As String
        Dim err As Boolean = False
        '
        If MideVan.AppAppunti.CsvDisponibili() = True Then
            'Controllo il formato, deve essere 3 colonne e un numero di righe
            MideVan.AppAppunti.CSVDimensioni(rows, cols)
            If cols = 3 Then
                datimix = MideVan.AppAppunti.CSVIncolla()
                datimix = gri_cpt.GriTraduciValoriStringhe(datimix)
                ' The size check happens before any shared array is touched, so an oversized block
                ' leaves the data as it was.
                If rows > 2000 Then
                    MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Dim nz(rows - 1), nqc(rows - 1), nfs(rows - 1) As Double
                ' Every row is parsed into local arrays first, so a parse exception leaves the
                ' shared arrays and count unchanged; for example, "-250" in the first column
                ' becomes a depth of -2.5.
                For i = 0 To rows - 1
                    nz(i) = Double.Parse(datimix(i, 0)) / 100
                    nqc(i) = Double.Parse(datimix(i, 1)) / 10
                    nfs(i) = Double.Parse(datimix(i, 2)) / 10
                Next
                gs_numcpt = rows
                For i = 0 To rows - 1
                    gs_zcpt(i) = nz(i)
                    gs_qc(i) = nqc(i)
                    gs_fs(i) = nfs(i)
                Next
                ' Scans the stored depths and stops at the first positive one, which triggers a
                ' single error message.
                For i = 0 To rows - 1
                    If (gs_zcpt(i) > 0) Then
                        err = True
                        Exit For
                    End If
                Next
                If err = True Then
                    MessageBox.Show("Le quote dei sondaggi devono essere negative!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("Incollare tre colonne di dati!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Nessun dato ''copiato'' da Excel in memoria.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Passes every index from the count down to 2 to EliminaSondaggioCpt in descending order, so
    ''' index 1 is never passed, then redraws the grid.
    ''' </summary>
    Private Sub EliminaTutto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EliminaTutto.Click
        Dim i As Integer

        For i = gs_numcpt To 2 Step -1
            EliminaSondaggioCpt(i)
        Next i
        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' The box works in centimetres; only negative values are stored, converted to metres, for
    ''' example -500 becomes -5. Zero or positive values leave gs_zultim unchanged and only mark the
    ''' box with an error.
    ''' </summary>
    Private Sub num_zultima_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_zultima.ISNumTextChanging
        err_prov.SetError(num_zultima, "")
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = True
            gs_zultim = MideVan.UMis.ConvertiLunghezza(e.ValoreNuovo, MideVan.UMis.UnitaLunghezza.Centimetro, MideVan.UMis.UnitaLunghezza.Metro)
            AggiornaControlli()
        Else
            err_prov.SetError(num_zultima, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Fills points downward from the last one in gs_pasprv steps, with qc and fs set to zero,
    ''' until the next step would pass gs_zultim.
    ''' </summary>
    Private Sub Ctr_AggiungiSondaggi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ctr_AggiungiSondaggi.Click
        If num_zultima.NumValore >= 0 Then
            MessageBox.Show("La quota definita deve essere negativa", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        ' Nothing is added when the last point is already at or below the target depth.
        If gs_zcpt(gs_numcpt - 1) <= gs_zultim Then
            Exit Sub
        End If

        ' For example, with the last depth at -1.0, a step of 0.5 and a target of -2.2, the loop
        ' adds -1.5 and -2.0, then stops because -2.5 is below -2.2. It also stops when the
        ' 2000-point limit is reached.
        While (gs_zcpt(gs_numcpt - 1) - gs_pasprv >= gs_zultim)
            If gs_numcpt = 2000 Then
                MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit While
            End If

            gs_zcpt(gs_numcpt) = gs_zcpt(gs_numcpt - 1) - gs_pasprv
            gs_qc(gs_numcpt) = 0
            gs_fs(gs_numcpt) = 0
            gs_numcpt = gs_numcpt + 1
        End While

        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' Edits are already in the shared arrays, so confirming only has to close the form.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The backup is restored before closing, undoing every change made in this session, including
    ''' zeroed fs values.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        backup_ripristina()
        Me.Close()
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiunge le istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    ''' <summary>
    ''' Unticking zeroes every fs value, and ticking again does not bring them back. This handler
    ''' also runs when AggiornaControlli changes the box's state.
    ''' </summary>
    Private Sub cb_attivaFs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_attivaFs.CheckedChanged
        If cb_attivaFs.Checked Then
            gs_cpt_attfs = True
        Else
            gs_cpt_attfs = False
            For i = 0 To gs_numcpt - 1
                gs_fs(i) = 0
            Next i
        End If
        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' Opens GraficoQcFs as a modal dialog owned by this form, so this form waits until it is
    ''' closed.
    ''' </summary>
    Private Sub VisualizzaRisultati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaRisultati.Click
        Dim fm As New GraficoQcFs
        fm.ShowDialog(Me)
    End Sub
End Class
