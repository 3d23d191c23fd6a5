' A dialog for editing a table of probe points, each with a depth, a blow count and a coefficient,
' plus a separate final depth. The data lives in the shared gs_ arrays and gs_numdp, and the form
' changes them in place. On load it copies them into the bk_ fields. Annulla copies that snapshot
' back, while Conferma just closes and keeps the edits. Depths are stored in metres but shown and
' typed in centimetres, and b_eventoff stops the grid's change handler from reacting while the
' form fills the grid itself.
Imports MideVan

Public Class DPdati3
    'Indica che gli eventi sono spenti
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot taken at load so Annulla can undo every change. The arrays have indices 0 to 2000,
    ''' and the form never lets the point count exceed 2000.
    ''' </summary>
    Private bk_numdp As Integer
    Private bk_zdp(2000) As Double
    Private bk_ndp(2000) As Integer
    Private bk_uc(2000) As Integer
    Private bk_zultim As Double

    ''' <summary>
    ''' The backup is taken before any refresh, so it holds the data exactly as it was when the form
    ''' opened.
    ''' </summary>
    Private Sub DPdati3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        backup_crea()
        'inizializzazione
        b_eventoff = True  'speng eventi

        AggiornaTabella()
        AggiornaControlli()

        b_eventoff = False  'accensione eventi
    End Sub

    Public Sub AggiornaControlli()
        num_zultima.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        ' gs_zultim is in metres and the control shows centimetres, so -3.2 m is displayed as
        ' -320.
        num_zultima.NumValore = UMis.ConvertiLunghezza(gs_zultim, UMis.UnitaLunghezza.Metri, UMis.UnitaLunghezza.Centimetri)
        err_prov.SetError(num_zultima, "")
    End Sub

    Private Sub backup_crea()
        Dim Idp As Integer

        bk_numdp = gs_numdp
        ' Only the first gs_numdp entries are copied; array slots beyond the count are not part of
        ' the snapshot.
        For Idp = 0 To gs_numdp - 1
            bk_zdp(Idp) = gs_zdp(Idp)
            bk_ndp(Idp) = gs_ndp(Idp)
            bk_uc(Idp) = gs_uc(Idp)
        Next Idp
        bk_zultim = gs_zultim
    End Sub

    Private Sub backup_ripristina()
        Dim Idp As Integer

        ' Restoring the count together with the entries means rows added during the session fall
        ' outside the restored count and are ignored.
        gs_numdp = bk_numdp
        For Idp = 0 To bk_numdp - 1
            gs_zdp(Idp) = bk_zdp(Idp)
            gs_ndp(Idp) = bk_ndp(Idp)
            gs_uc(Idp) = bk_uc(Idp)
        Next Idp
        gs_zultim = bk_zultim
    End Sub

    'Aggiorna tabella
    Private Sub AggiornaTabella()
        Dim Idp As Integer
        'ridimensionamento e assegnazione caratteristiche colonne
        If (gri_dp.GriNumRig <> gs_numdp) Or (gri_dp.GriNumCol <> 3) Then
            'imposta
            gri_dp.GriTitoloRigAlt = 24
            gri_dp.GriTitoloColLar = 60
            gri_dp.GriImposta(gs_numdp, 3, False)

            gri_dp.GriTitoloColonne(0).Larghezza = 71
            gri_dp.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_dp.GriTitoloColonne(0).Titolo = "Z"
            gri_dp.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_dp.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_dp.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_dp.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            gri_dp.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Intero
            gri_dp.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2


            gri_dp.GriTitoloColonne(1).Larghezza = 71
            gri_dp.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_dp.GriTitoloColonne(1).Titolo = "Ndp"
            gri_dp.GriTitoloColonne(1).Descrizione = "|Numero di colpi|"
            gri_dp.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_dp.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna

            gri_dp.GriTitoloColonne(2).Larghezza = 71
            gri_dp.GriTitoloColonne(2).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_dp.GriTitoloColonne(2).Titolo = "Uc"
            gri_dp.GriTitoloColonne(2).Descrizione = "|Coefficiente di uniformità|"
            gri_dp.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_dp.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Nessuna
        End If
        'popola
        For Idp = 0 To gs_numdp - 1
            gri_dp.GriTitoloRighe(Idp).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            ' Row titles are 1-based, so array index 0 is shown as "Punto 1".
            gri_dp.GriTitoloRighe(Idp).Titolo = Idp + 1
            gri_dp.GriTitoloRighe(Idp).Descrizione = "Punto " & Idp + 1
            ' Depths are kept in metres but given to the grid in centimetres, so -1.25 m goes in as
            ' -125.
            gri_dp.GriValoreNumero(Idp, 0) = gs_zdp(Idp) * 100
            gri_dp.GriValoreNumero(Idp, 1) = gs_ndp(Idp)
            gri_dp.GriValoreNumero(Idp, 2) = gs_uc(Idp)
        Next Idp

        NumeroDati.Text = "Il numero di prove eseguite è: " & gs_numdp
    End Sub

    'Gestione tabella dati
    Private Sub gri_dp_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_dp.ISGriTextChanging
        ' While the form itself is filling the grid, the new values are neither validated nor
        ' written back to the arrays.
        If b_eventoff Then Exit Sub

        Select Case e.ICol
            Case 0
                ' Depth must be strictly negative, and zero is rejected. The grid value is in
                ' centimetres, so typing -125 stores -1.25 m.
                If e.ValoreNumeroNuovo < 0 Then

                    gs_zdp(e.IRig) = e.ValoreNumeroNuovo / 100
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Blow count is accepted from 0 to 100 inclusive.
                If e.ValoreNumeroNuovo <= 100 And e.ValoreNumeroNuovo >= 0 Then
                    gs_ndp(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 2
                ' The coefficient only has to be non-negative.
                If e.ValoreNumeroNuovo >= 0 Then
                    gs_uc(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                ' Any other column is read-only.
                e.ConsentiModifica = False
        End Select
    End Sub

    Private Sub bt_aggpunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_aggpunto.Click
        Dim Irig As Integer, Acol As Integer
        ' The arrays hold at most 2000 points.
        If gs_numdp = 2000 Then
            MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' When GriSelRighe returns a positive count, the insertion is handed to
        ' AggiungiSondaggioDp with Irig. Otherwise a point is appended one step gs_pasprv deeper,
        ' copying the last row's values: a last depth of -3.00 with a step of 0.20 gives -3.20.
        ' This relies on at least one point already existing.
        If gri_dp.GriSelRighe(Irig, Acol) > 0 Then
            AggiungiSondaggioDp(Irig)
        Else
            gs_zdp(gs_numdp) = gs_zdp(gs_numdp - 1) - gs_pasprv
            gs_ndp(gs_numdp) = gs_ndp(gs_numdp - 1)
            gs_uc(gs_numdp) = gs_uc(gs_numdp - 1)
            gs_numdp = gs_numdp + 1
        End If
        AggiornaTabella()
        gri_dp.Invalidate()
    End Sub

    Private Sub bt_elipunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elipunto.Click
        Dim Irig As Integer, Acol As Integer, Iriga As Integer, Irigz As Integer

        ' At least one point is always kept.
        If gs_numdp = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' If every row is selected, the user is warned and the rows are deleted from gs_numdp down
        ' to 2, which leaves a single point.
        If gri_dp.GriSelRighe(Irig, Acol) = gs_numdp Then
            MessageBox.Show("Impossibile eliminare tutti i sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            For Iriga = gs_numdp To 2 Step -1
                EliminaSondaggioDp(Iriga)
            Next

        ElseIf gri_dp.GriSelRighe(Irig, Acol) > 0 Then
            ' The same index Irig is passed on every pass, and the loop runs Acol - Irig + 1
            ' times. For example, Irig = 3 and Acol = 5 gives three calls with 3.
            For Irigz = Irig To Acol
                EliminaSondaggioDp(Irig)
            Next
        Else
            ' With no selection, the last point is dropped only by reducing the count; its array
            ' slots keep their old values.
            gs_numdp = gs_numdp - 1
        End If
        AggiornaTabella()
        gri_dp.Invalidate()
    End Sub

    Private Sub Incolla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Incolla.Click
        Try

            ' Any exception from the paste, such as a value that fails to parse, is reported with
            ' one generic message.
            IncollaExcel()

        Catch ex As Exception
            MessageBox.Show("Errore nella trasposizione dati, controllare i dati da Excel.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The grid is refreshed whether or not the paste succeeded, with events off so the refresh
        ' does not go back through the change handler.
        b_eventoff = True
        AggiornaTabella()
        b_eventoff = False
    End Sub

    Private Sub IncollaExcel()
        Dim ntq_cpt As Integer, ntq_area As Integer        'Numero di righe e colonne se ho dei dati validi negli appunti 
        Dim datoincollato(,) As String   'Dati incollati da Appunti
        Dim dato_i As Integer
        Dim zminpos As Boolean = False

        ' The clipboard must hold CSV data, and it must have exactly three columns (depth, blow
        ' count and coefficient).
        If AppAppunti.CsvDisponibili = False Then
            MessageBox.Show("Nessun dato ''copiato'' da Excel in memoria.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        AppAppunti.CSVDimensioni(ntq_cpt, ntq_area)


        If ntq_area <> 3 Then
            MessageBox.Show("Incollare tre colonne di dati!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        datoincollato = AppAppunti.CSVIncolla
        datoincollato = gri_dp.GriTraduciValoriStringhe(datoincollato)

        ' The row limit is checked after the clipboard data has been read, and before anything is
        ' stored.
        If ntq_cpt > 2000 Then
            MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' All rows are parsed before the count and the arrays are changed, so a parse exception
        ' leaves the previous data untouched.
        Dim zdp_n(ntq_cpt - 1) As Double, ndp_n(ntq_cpt - 1) As Integer, uc_n(ntq_cpt - 1) As Integer
        For dato_i = 0 To ntq_cpt - 1
            ' Pasted depths are in centimetres, the same as the grid, so they are divided by 100
            ' to get metres.
            zdp_n(dato_i) = Double.Parse(datoincollato(dato_i, 0)) / 100
            ndp_n(dato_i) = Integer.Parse(datoincollato(dato_i, 1))
            uc_n(dato_i) = Integer.Parse(datoincollato(dato_i, 2))
        Next dato_i
        For dato_i = 0 To ntq_cpt - 1
            gs_zdp(dato_i) = zdp_n(dato_i)
            gs_ndp(dato_i) = ndp_n(dato_i)
            gs_uc(dato_i) = uc_n(dato_i)
        Next dato_i
        ' Zero pasted rows give empty temporary arrays, skip both loops and set the count to 0.
        gs_numdp = ntq_cpt

        'controllo dato immesso
        For dato_i = 0 To ntq_cpt - 1
            ' Only depths above zero trigger the warning. The warning is just a message, and the
            ' pasted rows stay stored either way.
            If gs_zdp(dato_i) > 0 Then
                zminpos = True
                Exit For
            End If
        Next

        If zminpos Then
            MessageBox.Show("Le quote dei sondaggi devono essere negative!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    'Elimina Tutto
    Private Sub EliminaTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaTutto.Click
        Dim Iriga As Integer
        ' Deleting from the highest index down to 2 always leaves the first point.
        For Iriga = gs_numdp To 2 Step -1
            EliminaSondaggioDp(Iriga)
        Next
        AggiornaTabella()
    End Sub

    Private Sub num_zultima_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_zultima.ISNumTextChanging
        ' Any earlier error mark is cleared first, so only the current value decides whether one
        ' is shown.
        err_prov.SetError(num_zultima, "")
        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = True
            ' A negative entry in centimetres is saved in metres, for example -320 becomes -3.2.
            gs_zultim = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.Centimetri, UMis.UnitaLunghezza.Metri)
            AggiornaControlli()
        Else
            ' A value of zero or more is not saved to gs_zultim; only the error mark is set.
            err_prov.SetError(num_zultima, "Valore non corretto")
        End If
    End Sub

    Private Sub Ctr_AggiungiSondaggi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ctr_AggiungiSondaggi.Click
        If num_zultima.NumValore >= 0 Then
            MessageBox.Show("La quota definita deve essere negativa", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Nothing is added if the last point is already at or below the final depth.
        If gs_zdp(gs_numdp - 1) <= gs_zultim Then Exit Sub

        ' Points are appended one step deeper each time, with zero counts, while the new depth
        ' stays at or above gs_zultim. Example: last -2.00, step 0.50, final -3.20 adds -2.50 and
        ' -3.00, then stops because -3.50 would pass the final depth.
        Do While gs_zdp(gs_numdp - 1) - gs_pasprv >= gs_zultim
            If gs_numdp = 2000 Then
                MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Do
            End If
            gs_zdp(gs_numdp) = gs_zdp(gs_numdp - 1) - gs_pasprv
            gs_ndp(gs_numdp) = 0
            gs_uc(gs_numdp) = 0
            gs_numdp = gs_numdp + 1
        Loop

        AggiornaTabella()
    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' Edits were made directly on the shared data, so closing is enough to keep them.
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' The snapshot from load is copied back before closing, which discards every edit made in
        ' the dialog.
        backup_ripristina()
        Me.Close()
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiunta del codice di inizializzazione dopo la chiamata a InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)


    End Sub
End Class
