' Edits a CPT reading table of depth, axial force and friction force kept in shared gs_ globals,
' and derives qc and fs from it with one of three formulas chosen by gs_formul. On load the
' globals are copied into the bk_ fields; Annulla copies them back, while Conferma keeps the edits
' and sets gs_cpt_attfs. Cell edits are written straight into the gs_ arrays by the grid's
' text-changing handler. Rows can be added, removed, filled down to a target depth or pasted from
' Excel, and each change ends in AggiornaTabella. Depths are shown at 100 times their stored
' value, and computed resistances are stored at a tenth of what the second grid shows.
Imports MideVan
Imports MideVan03

Public Class CPTdatiRicava

    ''' <summary>
    ''' While True, gri_cpt_ISGriTextChanging returns at once, so values that code writes into the
    ''' grid do not pass back through its checks into the gs_ arrays; Load and Incolla_Click raise
    ''' it around their refreshes.
    ''' </summary>
    Dim b_eventoff As Boolean

    ' Dati condizionali all'apertura
    Dim bk_numcpt As Integer                        'Numero sondaggi
    ''' <summary>
    ''' Row count of the input table (gs_numfor_cpt) when the form opened; the backup loops copy
    ''' only this many rows in either direction.
    ''' </summary>
    Dim bk_numfor_cpt As Integer                    'Numero sondaggi
    ''' <summary>
    ''' Copies of the computed depth, qc and fs results; a VB array declared with 2000 holds indices
    ''' 0 to 2000.
    ''' </summary>
    Dim bk_zcpt(2000) As Double
    Dim bk_qc(2000) As Double
    Dim bk_fs(2000) As Double
    ''' <summary>
    ''' Copies of the three input columns, one entry per table row, in the same order as
    ''' gs_zforz_cpt, gs_forza_ass and gs_forza_att.
    ''' </summary>
    Dim bk_zforz_cpt(2000) As Double                'Profondità da p.c.m se -, da p.c.l se +
    Dim bk_forza_ass(2000) As Double
    Dim bk_forza_att(2000) As Double
    Dim bk_formul As Integer
    Dim bk_zultim As Double

    Private Sub CPTdatiRicava_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The backup is taken before anything is touched, so it holds the globals exactly as the
        ' caller left them.
        backup_crea()

        ' b_eventoff does not silence the radio CheckedChanged handlers; setting Checked here
        ' makes them write the same gs_formul back. A gs_formul other than 0, 1 or 2 matches no
        ' branch and leaves the buttons as designed.
        b_eventoff = True

        'Aggiornamento gruppo_box metodi di calcolo
        If gs_formul = 0 Then
            rb_formula0.Checked = True
            rb_formula1.Checked = False
            rb_formula2.Checked = False
            '
            rb_formula0.BackColor = Color.Azure
            rb_formula1.BackColor = Color.FromName("Control")
            rb_formula2.BackColor = Color.FromName("Control")

        ElseIf gs_formul = 1 Then
            rb_formula0.Checked = False
            rb_formula1.Checked = True
            rb_formula2.Checked = False
            '
            rb_formula0.BackColor = Color.FromName("Control")
            rb_formula1.BackColor = Color.Azure
            rb_formula2.BackColor = Color.FromName("Control")
        ElseIf gs_formul = 2 Then
            rb_formula0.Checked = False
            rb_formula1.Checked = False
            rb_formula2.Checked = True
            '
            rb_formula0.BackColor = Color.FromName("Control")
            rb_formula1.BackColor = Color.FromName("Control")
            rb_formula2.BackColor = Color.Azure
        End If

        ' The computed grid is not filled here; it is first filled when Calcola_qc_fs succeeds.
        Call AggiornaTabella()
        Call AggiornaControlli()

        b_eventoff = False
    End Sub

    ''' <summary>
    ''' The formula, the point count, depth, forces, gs_zultim and the computed gs_zcpt, gs_qc,
    ''' gs_fs and gs_numcpt are saved. gs_cpt_attfs is not part of the backup.
    ''' </summary>
    Private Sub backup_crea()

        Dim a_rig As Integer

        bk_formul = gs_formul
        bk_numfor_cpt = gs_numfor_cpt
        ' Only rows below the counts are copied. Slots past them in the bk_ arrays may hold values
        ' from an earlier opening, but backup_ripristina never reads them because it loops on the
        ' same counts.
        For a_rig = 0 To bk_numfor_cpt - 1
            bk_zforz_cpt(a_rig) = gs_zforz_cpt(a_rig)                ' X Tabella
            bk_forza_ass(a_rig) = gs_forza_ass(a_rig)
            bk_forza_att(a_rig) = gs_forza_att(a_rig)
        Next

        bk_zultim = gs_zultim

        bk_numcpt = gs_numcpt
        For a_rig = 0 To bk_numcpt - 1
            bk_zcpt(a_rig) = gs_zcpt(a_rig)
            bk_qc(a_rig) = gs_qc(a_rig)
            bk_fs(a_rig) = gs_fs(a_rig)
        Next

    End Sub

    ''' <summary>
    ''' Called only from Annulla_Click. Each count is restored before its loop, so the loop is
    ''' bounded by the saved count. Rows added during editing stay in the gs_ arrays but fall
    ''' outside the restored count. gs_cpt_attfs is left as it is.
    ''' </summary>
    Private Sub backup_ripristina()

        Dim a_rig As Integer
        gs_formul = bk_formul
        gs_numfor_cpt = bk_numfor_cpt
        For a_rig = 0 To gs_numfor_cpt - 1
            gs_zforz_cpt(a_rig) = bk_zforz_cpt(a_rig)
            gs_forza_ass(a_rig) = bk_forza_ass(a_rig)
            gs_forza_att(a_rig) = bk_forza_att(a_rig)
        Next

        gs_zultim = bk_zultim

        gs_numcpt = bk_numcpt
        For a_rig = 0 To gs_numcpt - 1
            gs_zcpt(a_rig) = bk_zcpt(a_rig)
            gs_qc(a_rig) = bk_qc(a_rig)
            gs_fs(a_rig) = bk_fs(a_rig)
        Next

    End Sub


    ''' <summary>
    ''' Reads gs_zultim into num_zultima, converting from MetriDecimali to Centimetri, with the unit
    ''' index taken from g_dp's length setting. It also clears any error left by
    ''' num_zultima_ISNumTextChanging, which calls this method after each accepted value.
    ''' </summary>
    Public Sub AggiornaControlli()

        num_zultima.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        ' The control's value is in Centimetri and gs_zultim in MetriDecimali, so every exchange
        ' goes through ConvertiLunghezza.
        num_zultima.NumValore = UMis.ConvertiLunghezza(gs_zultim, UMis.UnitaLunghezza.MetriDecimali, UMis.UnitaLunghezza.Centimetri)
        err_prov.SetError(num_zultima, "")

    End Sub

    ''' <summary>
    ''' The grid layout is rebuilt only when its row count differs from gs_numfor_cpt or it does not
    ''' have 3 columns. Otherwise only row titles and cell values are rewritten, so the column setup
    ''' below runs once per size change. Every row is refilled on each call.
    ''' </summary>
    Private Sub AggiornaTabella()

        Dim NumRig As Integer

        If gri_cpt.GriNumRig <> gs_numfor_cpt Or gri_cpt.GriNumCol <> 3 Then

            gri_cpt.GriTitoloRigAlt = 24
            gri_cpt.GriTitoloColLar = 60
            gri_cpt.GriImposta(gs_numfor_cpt, 3, False)

            gri_cpt.GriTitoloColonne(0).Larghezza = 71
            gri_cpt.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(0).Titolo = "Z"
            gri_cpt.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_cpt.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_cpt.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_cpt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Rotondo
            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

            gri_cpt.GriTitoloColonne(1).Larghezza = 71
            gri_cpt.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(1).Titolo = "Qc"
            gri_cpt.GriTitoloColonne(1).Descrizione = "|Forza assiale|"
            gri_cpt.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_cpt.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Forza
            gri_cpt.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Rotondo
            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3

            gri_cpt.GriTitoloColonne(2).Larghezza = 71
            gri_cpt.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(2).Titolo = "Qs"
            gri_cpt.GriTitoloColonne(2).Descrizione = "|Forza di attrito|"
            gri_cpt.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_cpt.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Forza
            gri_cpt.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Rotondo
            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3

        End If

        For NumRig = 0 To gs_numfor_cpt - 1

            gri_cpt.GriTitoloRighe(NumRig).ColSfondo = Color.Azure
            ' Row titles count from 1, so point k sits at array index k-1.
            gri_cpt.GriTitoloRighe(NumRig).Titolo = NumRig + 1
            gri_cpt.GriTitoloRighe(NumRig).Descrizione = "Punto " + CStr(NumRig + 1)

            ' The grid takes depths at 100 times the stored value, so a stored -1.5 goes in as
            ' -150. The edit handler and the paste both divide by 100 to undo this.
            gri_cpt.GriValoreNumero(NumRig, 0) = gs_zforz_cpt(NumRig) * 100#
            gri_cpt.GriValoreNumero(NumRig, 1) = gs_forza_ass(NumRig)
            gri_cpt.GriValoreNumero(NumRig, 2) = gs_forza_att(NumRig)

        Next

    End Sub

    ''' <summary>
    ''' Checks each cell edit and, when it is accepted, writes the value at once into the gs_
    ''' arrays, so there is no separate save step. A refused value sets ConsentiModifica to False
    ''' and leaves the array entry unchanged.
    ''' </summary>
    Private Sub gri_cpt_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_cpt.ISGriTextChanging

        If b_eventoff Then Return

        Select Case e.ICol

            Case 0
                ' Depth must be zero or negative and is divided by 100 to undo the grid scale:
                ' typing -250 stores -2.5, while typing 30 is refused.
                If e.ValoreNumeroNuovo <= 0 Then
                    gs_zforz_cpt(e.IRig) = e.ValoreNumeroNuovo / 100#
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                    Exit Select
                End If

            Case 1
                ' Both force columns accept zero or positive values only and are stored unscaled.
                If e.ValoreNumeroNuovo >= 0 Then
                    gs_forza_ass(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                    Exit Select
                End If

            Case 2
                If e.ValoreNumeroNuovo >= 0 Then
                    gs_forza_att(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                    Exit Select

                End If

            ' Any column beyond the three defined in AggiornaTabella is refused.
            Case Else
                e.ConsentiModifica = False

        End Select

    End Sub

    ''' <summary>
    ''' With no selected rows, appends one row a step of gs_pasprv deeper than the last and copies
    ''' its forces: a last depth of -3.0 with a step of 0.2 gives -3.2. With a selection,
    ''' AggiungiSondaggioCpt_2 receives the first index k reported by GriSelRighe.
    ''' </summary>
    Private Sub bt_aggpunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_aggpunto.Click

        ' The cap is checked before either branch, so neither path can push the count past 2000.
        If gs_numfor_cpt = 2000 Then
            MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim k As Integer
        Dim i As Integer

        ' GriSelRighe's return value is used as the number of selected rows, with k and i as the
        ' first and last of them; bt_elipunto_Click reads it the same way.
        If gri_cpt.GriSelRighe(k, i) > 0 Then

            Call AggiungiSondaggioCpt_2(k)

        Else

            gs_zforz_cpt(gs_numfor_cpt) = gs_zforz_cpt(gs_numfor_cpt - 1) - gs_pasprv
            gs_forza_ass(gs_numfor_cpt) = gs_forza_ass(gs_numfor_cpt - 1)
            gs_forza_att(gs_numfor_cpt) = gs_forza_att(gs_numfor_cpt - 1)

            gs_numfor_cpt = gs_numfor_cpt + 1

        End If

        Call AggiornaTabella()
        gri_cpt.Invalidate()

    End Sub

    Private Sub bt_elipunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elipunto.Click

        ' Keeps at least one row in the table.
        If gs_numfor_cpt = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim k As Integer
        Dim i As Integer
        Dim j As Integer

        ' When every row is selected, the message is shown and then EliminaSondaggioCpt_2 is
        ' called for each index from the count down to 2, the same loop as EliminaTutto_Click.
        If gri_cpt.GriSelRighe(k, i) = gs_numfor_cpt Then

            MessageBox.Show("Impossibile eliminare tutti i sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            For j = gs_numfor_cpt To 2 Step -1
                Call EliminaSondaggioCpt_2(j)
            Next j

        ElseIf gri_cpt.GriSelRighe(k, i) > 0 Then
            ' The loop runs once per selected row from k to i but passes k every time, so each
            ' call targets the position of the first selected row.
            For j = k To i
                Call EliminaSondaggioCpt_2(k)
            Next j

        Else
            ' With nothing selected, the last row is dropped by lowering the count alone; its
            ' values stay in the arrays beyond the count.
            gs_numfor_cpt = gs_numfor_cpt - 1

        End If

        Call AggiornaTabella()
        gri_cpt.Invalidate()

    End Sub

    ''' <summary>
    ''' Calls EliminaSondaggioCpt_2 from the highest index down to 2, with no selection check and no
    ''' confirmation; index 1 is never passed.
    ''' </summary>
    Private Sub EliminaTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaTutto.Click

        Dim j As Integer

        For j = gs_numfor_cpt To 2 Step -1
            Call EliminaSondaggioCpt_2(j)
        Next j

        Call AggiornaTabella()
        gri_cpt.Invalidate()

    End Sub

    Private Sub Incolla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Incolla.Click
        ' Any exception from IncollaExcel, such as a Double.Parse failure, ends in this message.
        ' The grid is then refilled from whatever gs_ state remains.
        Try
            Call IncollaExcel()
        Catch ex As Exception
            MessageBox.Show("Errore nella trasposizione dati, controllare i dati da Excel.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

        ' b_eventoff is raised so that the refill does not go through the edit handler, which
        ' would refuse pasted positive depths or negative forces.
        b_eventoff = True
        Call AggiornaTabella()
        b_eventoff = False

    End Sub

    ''' <summary>
    ''' Reads clipboard CSV and accepts it only with exactly three columns: depth (at the grid's 100
    ''' times scale), axial force and friction force. The strings pass through
    ''' GriTraduciValoriStringhe before parsing. On any refusal the current table stays as it was.
    ''' </summary>
    Private Sub IncollaExcel()

        Dim i_row As Integer                                        'Indice riga
        Dim maxcol As Integer                                       'Numero colonne dati
        Dim numrow As Integer                                       'Numero righe dati
        Dim datiincollatiproveniexcel(,) As String                  'Dati incollati
        Dim quotpoz As Boolean

        quotpoz = False

        'Verifica se i dati devono essere incollati
        If Not AppAppunti.CsvDisponibili Then
            MessageBox.Show("Nessun dato ''copiato'' da Excel in memoria.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Call AppAppunti.CSVDimensioni(numrow, maxcol)

        If maxcol = 3 Then

            'Legge i valori da Excel
            datiincollatiproveniexcel = AppAppunti.CSVIncolla
            datiincollatiproveniexcel = gri_cpt.GriTraduciValoriStringhe(datiincollatiproveniexcel)

            ' All rows are parsed before the count and the arrays are changed. If Double.Parse
            ' throws part way through, the previous points stay as they were. Parsing follows the
            ' current culture.
            If numrow > 2000 Then
                MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim zf(numrow - 1) As Double
            Dim fa(numrow - 1) As Double
            Dim ft(numrow - 1) As Double
            For i_row = 0 To numrow - 1
                ' Depth is divided by 100 to match the scale AggiornaTabella multiplies by: a
                ' pasted -150 is stored as -1.5.
                zf(i_row) = Double.Parse(datiincollatiproveniexcel(i_row, 0)) / 100.0
                fa(i_row) = Double.Parse(datiincollatiproveniexcel(i_row, 1))
                ft(i_row) = Double.Parse(datiincollatiproveniexcel(i_row, 2))
            Next
            gs_numfor_cpt = numrow
            For i_row = 0 To numrow - 1
                gs_zforz_cpt(i_row) = zf(i_row)
                gs_forza_ass(i_row) = fa(i_row)
                gs_forza_att(i_row) = ft(i_row)
            Next

            ' Positive depths are reported only after the paste has been committed, so unlike a
            ' grid edit the rows are kept.
            For i_row = 0 To numrow - 1
                If gs_zforz_cpt(i_row) > 0 Then
                    quotpoz = True
                    Exit For
                End If
            Next

            If quotpoz = True Then _
                MessageBox.Show("Le quote dei sondaggi devono essere negative!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            MessageBox.Show("Incollare tre colonne di dati!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub


    'Vedi ID20
    Public Sub Calcola_qc_fs()

        ' Builds qc and fs for every row in local arrays and copies them into the shared result
        ' arrays only at the end. A row that fails a check therefore leaves earlier results
        ' intact. Each formula divides by 10 at the end, and AggiornaTabellaCalcolata multiplies
        ' by 10 for display.
        Dim qc(gs_numfor_cpt) As Double
        Dim fs(gs_numfor_cpt) As Double
        Dim rig As Integer

        ' gs_numcpt is set only after every row has passed its check. If a negative side
        ' resistance aborts the calculation, gs_numcpt, gs_zcpt, gs_qc and gs_fs keep the old
        ' results.

        If gs_formul = 0 Then

            'qc=Qc/ap
            'qs=Qs/Am
            For rig = 0 To gs_numfor_cpt - 1
                ' Formula 0 uses the forces alone: Qc 50 with gs_areapu 10 gives qc = 50/10/10 =
                ' 0.5. No sign check is made in this branch.
                qc(rig) = gs_forza_ass(rig) / gs_areapu / 10.0
                fs(rig) = gs_forza_att(rig) / gs_supman / 10.0
            Next

            'Vedi IL21
        ElseIf gs_formul = 1 Then

            'qc=(Qc*ct)/ap
            'qs=(Qs-Qc)*ct/Am
            For rig = 0 To gs_numfor_cpt - 1
                ' Example: Qc 50, Qs 80, gs_coetra 2, gs_areapu 10, gs_supman 150 give qc =
                ' 50*2/10/10 = 1.0 and fs = 30*2/150/10 = 0.04. A row where Qs is below Qc gives a
                ' negative fs and aborts.
                qc(rig) = gs_forza_ass(rig) * gs_coetra / gs_areapu / 10.0
                fs(rig) = (gs_forza_att(rig) - gs_forza_ass(rig)) * gs_coetra / gs_supman / 10.0
                If fs(rig) < 0 Then
                    MessageBox.Show("Trovato valore negativo della resistenza laterale all'indice " + CStr(rig + 1) + "." + vbCrLf + "Impossibile eseguire il calcolo.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next

        ElseIf gs_formul = 2 Then

            'qc=(Qc*ct)/ap
            'qs=(Qc-Qs)*ct/Am
            For rig = 0 To gs_numfor_cpt - 1
                qc(rig) = gs_forza_ass(rig) * gs_coetra / gs_areapu / 10.0
                ' Formula 2 subtracts the other way, so the calculation aborts on a row where Qs
                ' exceeds Qc.
                fs(rig) = (gs_forza_ass(rig) - gs_forza_att(rig)) * gs_coetra / gs_supman / 10.0
                If fs(rig) < 0 Then
                    MessageBox.Show("Trovato valore negativo della resistenza laterale all'indice " + CStr(rig + 1) + "." + vbCrLf + "Impossibile eseguire il calcolo.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next

        End If

        ' If gs_formul is none of 0, 1 or 2, no branch runs and the zero-filled local arrays are
        ' copied in as results.
        gs_numcpt = gs_numfor_cpt
        For rig = 0 To gs_numcpt - 1
            ' Depth is copied unchanged, so gs_zcpt keeps the same scale as gs_zforz_cpt.
            gs_zcpt(rig) = gs_zforz_cpt(rig)
            gs_qc(rig) = qc(rig)
            gs_fs(rig) = fs(rig)
        Next

        Call AggiornaTabellaCalcolata()

    End Sub

    ''' <summary>
    ''' Uses the same rebuild-on-size-change pattern as AggiornaTabella, driven by gs_numcpt. For
    ''' display it multiplies depth by 100 and qc and fs by 10, which reverses the division in
    ''' Calcola_qc_fs: a stored qc of 1.0 shows as 10. Nothing in this form reads values back from
    ''' this grid.
    ''' </summary>
    Private Sub AggiornaTabellaCalcolata()

        Dim NumRig As Integer                           'Indice riga

        If gri_cpt_calcol.GriNumRig <> gs_numcpt Or gri_cpt_calcol.GriNumCol <> 3 Then

            gri_cpt_calcol.GriTitoloRigAlt = 24
            gri_cpt_calcol.GriTitoloColLar = 60
            gri_cpt_calcol.GriImposta(gs_numcpt, 3, False)

            gri_cpt_calcol.GriTitoloColonne(0).Larghezza = 71
            gri_cpt_calcol.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_cpt_calcol.GriTitoloColonne(0).Titolo = "Z"
            gri_cpt_calcol.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_cpt_calcol.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_cpt_calcol.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_cpt_calcol.GriTitoloColonne(0).TipoDatoIndiceUnita = 1
            gri_cpt_calcol.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            gri_cpt_calcol.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Rotondo
            gri_cpt_calcol.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

            gri_cpt_calcol.GriTitoloColonne(1).Larghezza = 71
            gri_cpt_calcol.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_cpt_calcol.GriTitoloColonne(1).Titolo = "qc"
            gri_cpt_calcol.GriTitoloColonne(1).Descrizione = "|Resistenza alla punta|"
            gri_cpt_calcol.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_cpt_calcol.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt_calcol.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
            gri_cpt_calcol.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Rotondo
            gri_cpt_calcol.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3

            gri_cpt_calcol.GriTitoloColonne(2).Larghezza = 71
            gri_cpt_calcol.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_cpt_calcol.GriTitoloColonne(2).Titolo = "fs"
            gri_cpt_calcol.GriTitoloColonne(2).Descrizione = "|Resistenza laterale|"
            gri_cpt_calcol.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.TestoNumero
            gri_cpt_calcol.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt_calcol.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
            gri_cpt_calcol.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Rotondo
            gri_cpt_calcol.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3

        End If

        For NumRig = 0 To gs_numcpt - 1

            gri_cpt_calcol.GriTitoloRighe(NumRig).ColSfondo = Color.Azure
            gri_cpt_calcol.GriTitoloRighe(NumRig).Titolo = NumRig + 1
            gri_cpt_calcol.GriTitoloRighe(NumRig).Descrizione = "Punto " + CStr(NumRig + 1)

            gri_cpt_calcol.GriValoreNumero(NumRig, 0) = gs_zcpt(NumRig) * 100.0
            gri_cpt_calcol.GriValoreNumero(NumRig, 1) = gs_qc(NumRig) * 10.0
            gri_cpt_calcol.GriValoreNumero(NumRig, 2) = gs_fs(NumRig) * 10.0

        Next

    End Sub


    ''' <summary>
    ''' Only negative values are accepted; they are converted from Centimetri to MetriDecimali into
    ''' gs_zultim. Zero or a positive value leaves gs_zultim unchanged and sets the error, and
    ''' ConsentiModifica is not assigned in that branch. AggiornaControlli then rewrites the control
    ''' from gs_zultim and clears the error.
    ''' </summary>
    Private Sub num_zultima_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_zultima.ISNumTextChanging
        err_prov.SetError(num_zultima, "")
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = True
            gs_zultim = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.Centimetri, UMis.UnitaLunghezza.MetriDecimali)
            AggiornaControlli()
        Else
            err_prov.SetError(num_zultima, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Extends the table downward from the last row toward gs_zultim in steps of gs_pasprv, with
    ''' both forces set to zero. Example: a last depth of -1.0, a step of 0.5 and a target of -2.2
    ''' add -1.5 and -2.0; the next depth, -2.5, would be below the target.
    ''' </summary>
    Private Sub Ctr_AggiungiSondaggi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ctr_AggiungiSondaggi.Click

        If num_zultima.NumValore >= 0 Then
            MessageBox.Show("La quota definita deve essere negativa", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Nothing is added when the last row is already at or below the target depth.
        If gs_zforz_cpt(gs_numfor_cpt - 1) <= gs_zultim Then
            Exit Sub
        End If

        Do While gs_zforz_cpt(gs_numfor_cpt - 1) - gs_pasprv >= gs_zultim

            ' Apart from reaching the target, the 2000 check is the only way out of the loop,
            ' including when the step does not lower the depth.
            If gs_numfor_cpt = 2000 Then
                MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Do
            End If
            gs_zforz_cpt(gs_numfor_cpt) = gs_zforz_cpt(gs_numfor_cpt - 1) - gs_pasprv
            gs_forza_ass(gs_numfor_cpt) = 0
            gs_forza_att(gs_numfor_cpt) = 0

            gs_numfor_cpt = gs_numfor_cpt + 1

        Loop

        ' Unlike the add and delete buttons, no Invalidate follows this refresh.
        Call AggiornaTabella()

    End Sub

    ''' <summary>
    ''' Each radio handler acts only on the button being checked, so the event from the button being
    ''' unchecked does nothing. gs_formul changes at once, and the computed grid keeps its old
    ''' values until Calcola is pressed.
    ''' </summary>
    Private Sub rb_formula0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_formula0.CheckedChanged

        If rb_formula0.Checked Then
            gs_formul = 0
            rb_formula0.BackColor = Color.Azure
            rb_formula1.BackColor = Color.FromName("Control")
            rb_formula2.BackColor = Color.FromName("Control")
        End If

    End Sub

    Private Sub rb_formula1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_formula1.CheckedChanged

        If rb_formula1.Checked Then
            gs_formul = 1
            rb_formula0.BackColor = Color.FromName("Control")
            rb_formula1.BackColor = Color.Azure
            rb_formula2.BackColor = Color.FromName("Control")
        End If

    End Sub

    Private Sub rb_formula2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_formula2.CheckedChanged

        If rb_formula2.Checked Then
            gs_formul = 2
            rb_formula0.BackColor = Color.FromName("Control")
            rb_formula1.BackColor = Color.FromName("Control")
            rb_formula2.BackColor = Color.Azure
        End If

    End Sub

    Private Sub Calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calcola.Click
        ' Calcola_qc_fs needs at least one row; with zero rows only the message appears and the
        ' previous results stay.
        If gs_numfor_cpt > 0 Then
            Calcola_qc_fs()
        Else
            MessageBox.Show("Non sono presenti sondaggi," + vbCrLf + "impossibile effettuare il calcolo.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' The edited gs_ state is kept and the flag is set whether or not a calculation was run.
        gs_cpt_attfs = True
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Restores everything backup_crea saved, including gs_formul and the computed results;
        ' gs_cpt_attfs is not changed.
        backup_ripristina()
        Me.Close()
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Font scaling runs after InitializeComponent, once the controls exist.
        WGui.ScalaFontDpi(Me, 96)

    End Sub

    Private Sub bt_maunale1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_maunale1.Click

        ' Any exception from ApriManuale is replaced by a message that points the user to the PDF
        ' button.
        Try

            'Apre il documento .djvu se possibile
            '"Rif. 2" significa: apri la versione .djvu
            ApriManuale("", "[Rif.2]", "75")

        Catch ex As Exception

            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub
End Class
