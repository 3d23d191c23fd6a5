' A dialog for editing a list of SPT tests: depth, blow count, d50 and FC per test, plus a final
' depth and flags that switch the d50 and FC inputs on. The data is held in shared gs_ arrays and
' flags that the dialog edits directly. On load a full copy is saved into the bk_ fields; Annulla
' copies it back and Conferma just closes, leaving the edits in place. Grid edits pass through a
' validating handler that converts them back to storage units. Every button that changes the list
' ends by calling AggiornaTabella to redraw the grid from the shared arrays.
Imports MideVan
Public Class SPTdati2
    ''' <summary>
    ''' While True, the grid edit handler ignores changes, so values the code writes into the grid
    ''' are not validated or stored again as user edits; the checkbox and final-depth handlers do
    ''' not check it.
    ''' </summary>
    Private b_eventoff As Boolean
    ' Backup
    Private bk_numspt As Integer
    ''' <summary>
    ''' Backup arrays have 501 slots (0 to 500), enough for the 500-test limit the add and paste
    ''' paths enforce.
    ''' </summary>
    Private bk_zspt(500) As Double
    Private bk_nspt(500) As Double
    Private bk_d50(500) As Double
    Private bk_fc(500) As Double
    Private bk_zultim As Double
    Private bk_spt_attd50 As Boolean
    Private bk_spt_attfc As Boolean
    Private bk_spt_dr_cubish As Boolean
    Private bk_spt_liq_see As Boolean
    Private bk_spt_liq_tok As Boolean
    ''' <summary>
    ''' The backup has to be taken before any handler can write to the shared data, or Annulla would
    ''' restore already-edited values.
    ''' </summary>
    Private Sub SPTdati2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Copia l'array delle prove originali in un array di backup
        backup_crea()

        ' Disattivo gli eventi
        b_eventoff = True

        ' Inizializzo i controlli
        AggiornaControlli()

        ' Inizializzo la tabella
        AggiornaTabella()

        ' Attivo gli eventi
        b_eventoff = False
    End Sub

    ''' <summary>
    ''' Sets the final-depth box and the two checkboxes from the shared values, and keeps the
    ''' dependent flags consistent: with d50 off, gs_spt_dr_cubish is forced False; with FC off,
    ''' gs_spt_liq_see and gs_spt_liq_tok are forced False.
    ''' </summary>
    Public Sub AggiornaControlli()
        With num_zultima
            .NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            ' gs_zultim is kept in metres and given to the box in centimetres, e.g. -12.5 m as
            ' -1250.
            .NumValore = UMis.ConvertiLunghezza(gs_zultim, UMis.UnitaLunghezza.Metro, UMis.UnitaLunghezza.Centimetro)
        End With
        err_prov.SetError(num_zultima, "")

        ' Setting Checked can raise the CheckedChanged handlers below, which store the same flag
        ' and refresh the table.
        If gs_spt_attd50 = True Then
            cb_attivad50.Checked = True
        Else
            cb_attivad50.Checked = False
            gs_spt_dr_cubish = False
        End If

        If gs_spt_attfc = True Then
            cb_attivaFc.Checked = True
        Else
            cb_attivaFc.Checked = False
            gs_spt_liq_see = False
            gs_spt_liq_tok = False
        End If
    End Sub

    ''' <summary>
    ''' Copies only the first gs_numspt entries of each array, plus the final depth and the five
    ''' flags.
    ''' </summary>
    Private Sub backup_crea()
        Dim ncikl As Integer

        bk_numspt = gs_numspt
        For ncikl = 0 To gs_numspt - 1
            bk_zspt(ncikl) = gs_zspt(ncikl)
            bk_nspt(ncikl) = gs_nspt(ncikl)
            bk_d50(ncikl) = gs_d50(ncikl)
            bk_fc(ncikl) = gs_fc(ncikl)
        Next
        bk_zultim = gs_zultim

        bk_spt_attd50 = gs_spt_attd50
        bk_spt_attfc = gs_spt_attfc
        bk_spt_dr_cubish = gs_spt_dr_cubish
        bk_spt_liq_see = gs_spt_liq_see
        bk_spt_liq_tok = gs_spt_liq_tok
    End Sub

    ''' <summary>
    ''' Restores exactly the entries saved by backup_crea; slots past bk_numspt keep whatever was
    ''' written during editing but fall outside the restored count.
    ''' </summary>
    Private Sub backup_ripristina()
        Dim ncikl As Integer

        gs_numspt = bk_numspt
        For ncikl = 0 To bk_numspt - 1
            gs_zspt(ncikl) = bk_zspt(ncikl)
            gs_nspt(ncikl) = bk_nspt(ncikl)
            gs_d50(ncikl) = bk_d50(ncikl)
            gs_fc(ncikl) = bk_fc(ncikl)
        Next
        gs_zultim = bk_zultim

        gs_spt_attd50 = bk_spt_attd50
        gs_spt_attfc = bk_spt_attfc
        gs_spt_dr_cubish = bk_spt_dr_cubish
        gs_spt_liq_see = bk_spt_liq_see
        gs_spt_liq_tok = bk_spt_liq_tok
    End Sub

    ''' <summary>
    ''' Turning d50 off also clears gs_spt_dr_cubish, the same coupling AggiornaControlli keeps,
    ''' then redraws so column 2 becomes read-only.
    ''' </summary>
    Private Sub cb_attivad50_CheckedChanged(sender As Object, e As EventArgs) Handles cb_attivad50.CheckedChanged
        If cb_attivad50.Checked = True Then
            gs_spt_attd50 = True
        Else
            gs_spt_attd50 = False
            gs_spt_dr_cubish = False
        End If

        AggiornaTabella()
    End Sub
    ''' <summary>
    ''' Turning FC off also clears both liquefaction flags before the table turns column 3
    ''' read-only.
    ''' </summary>
    Private Sub cb_attivaFc_CheckedChanged(sender As Object, e As EventArgs) Handles cb_attivaFc.CheckedChanged
        If cb_attivaFc.Checked = True Then
            gs_spt_attfc = True
        Else
            gs_spt_attfc = False
            gs_spt_liq_see = False
            gs_spt_liq_tok = False
        End If

        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' Column setup runs only when the row count differs from gs_numspt or the column count is not
    ''' 4, so an unchanged layout is not rebuilt.
    ''' </summary>
    Private Sub AggiornaTabella()
        If gri_spt.GriNumRig <> gs_numspt Or gri_spt.GriNumCol <> 4 Then

            gri_spt.GriTitoloRigAlt = 24
            gri_spt.GriTitoloColLar = 60
            gri_spt.GriImposta(gs_numspt, 4, False) '(nrighe, n. col)

            gri_spt.GriTitoloColonne(0).Larghezza = 71
            gri_spt.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_spt.GriTitoloColonne(0).Titolo = "Z"
            gri_spt.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_spt.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(0).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
            gri_spt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            gri_spt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Matematico
            gri_spt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

            gri_spt.GriTitoloColonne(1).Larghezza = 71
            gri_spt.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 232, 255, 232)
            gri_spt.GriTitoloColonne(1).Titolo = "Nspt"
            gri_spt.GriTitoloColonne(1).Descrizione = "|Numero di colpi|"
            gri_spt.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_spt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Matematico
            gri_spt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 1

            gri_spt.GriTitoloColonne(2).Larghezza = 71
            gri_spt.GriTitoloColonne(2).Titolo = "d50"
            gri_spt.GriTitoloColonne(2).Descrizione = "|Diametro corrispondente al 50% di passante al setaccio|"
            gri_spt.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_spt.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMis.Dimensione.Lunghezza, UMis.TipoDimensione.Piccolo)
            gri_spt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Matematico
            gri_spt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3


            gri_spt.GriTitoloColonne(3).Larghezza = 71
            gri_spt.GriTitoloColonne(3).Titolo = "FC"
            gri_spt.GriTitoloColonne(3).Descrizione = "|Frazione di fine contenuta nella sabbia espressa in %|"
            gri_spt.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_spt.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_spt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Matematico
            gri_spt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Decimali = 1
        End If

        ' The read-only state and colour of the d50 and FC columns are reapplied on every call,
        ' because the flags can change without the layout changing.
        If gs_spt_attd50 = False Then
            gri_spt.GriTitoloColonne(2).SolaLettura = True
            gri_spt.GriTitoloColonne(2).ColSfondo = Color.Gray
        Else
            gri_spt.GriTitoloColonne(2).SolaLettura = False
            gri_spt.GriTitoloColonne(2).ColSfondo = Color.FromArgb(255, 232, 255, 232)
        End If

        If gs_spt_attfc = False Then
            gri_spt.GriTitoloColonne(3).SolaLettura = True
            gri_spt.GriTitoloColonne(3).ColSfondo = Color.Gray
        Else
            gri_spt.GriTitoloColonne(3).SolaLettura = False
            gri_spt.GriTitoloColonne(3).ColSfondo = Color.FromArgb(255, 232, 255, 232)
        End If

        ' Row titles are numbered from 1, so test index 0 shows as "1" / "Punto 1".
        For ncikl As Integer = 0 To gs_numspt - 1

            With gri_spt
                .GriTitoloRighe(ncikl).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                .GriTitoloRighe(ncikl).Titolo = ncikl + 1
                .GriTitoloRighe(ncikl).Descrizione = "Punto " & ncikl + 1

                ' Depth is stored in metres and given to the grid ×100, e.g. -1.5 becomes -150.
                .GriValoreNumero(ncikl, 0) = gs_zspt(ncikl) * 100
                .GriValoreNumero(ncikl, 1) = gs_nspt(ncikl)
                ' d50 is given at a tenth of its stored value, e.g. 2.0 goes in as 0.2; the edit
                ' handler multiplies by 10 to reverse this.
                .GriValoreNumero(ncikl, 2) = gs_d50(ncikl) / 10
                .GriValoreNumero(ncikl, 3) = gs_fc(ncikl)

            End With
        Next ncikl

        ' The count label is rewritten on every refresh, so it tracks additions, deletions and
        ' pastes.
        NumeroDati.Text = "Il numero di prove eseguite è: " & gs_numspt
    End Sub

    ''' <summary>
    ''' Validates one grid cell edit and, when accepted, writes the value into the shared array for
    ''' that row, converting it back from the grid scale set in AggiornaTabella.
    ''' </summary>
    Private Sub gri_spt_ISGriTextChanging(sender As Object, e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_spt.ISGriTextChanging
        If b_eventoff = True Then Exit Sub

        Select Case e.ICol
            ' Depth must be zero or negative; typing -350 stores -3.5 in gs_zspt, while a positive
            ' value is refused and the stored depth is left as it was.
            Case 0

                If e.ValoreNumeroNuovo <= 0 Then
                    gs_zspt(e.IRig) = e.ValoreNumeroNuovo / 100
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            ' Blow count is accepted from 0 to 100 inclusive and stored unchanged.
            Case 1
                If e.ValoreNumeroNuovo <= 100 And e.ValoreNumeroNuovo >= 0 Then
                    gs_nspt(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            ' d50 accepts 0 up to but not including 100, stored ten times larger: 0.25 typed
            ' becomes 2.5 stored.
            Case 2
                If e.ValoreNumeroNuovo < 100 And e.ValoreNumeroNuovo >= 0 Then
                    gs_d50(e.IRig) = e.ValoreNumeroNuovo * 10
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            ' FC is a percentage accepted from 0 up to but not including 100.
            Case 3
                If e.ValoreNumeroNuovo < 100 And e.ValoreNumeroNuovo >= 0 Then
                    gs_fc(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub

    ''' <summary>
    ''' Adds one test, refusing at 500 because the arrays hold no more.
    ''' </summary>
    Private Sub bt_aggpunto_Click(sender As Object, e As EventArgs) Handles bt_aggpunto.Click
        Dim rs, re As Integer

        If gs_numspt = 500 Then
            MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' With rows selected, the first selected row index is passed to AggiungiSondaggioSpt.
        If gri_spt.GriSelRighe(rs, re) > 0 Then
            AggiungiSondaggioSpt(rs)
        Else
            ' With no selection, the last test is copied and gs_pasprv subtracted from its depth:
            ' last depth -3.0 and gs_pasprv 1.5 give -4.5. This reads index gs_numspt - 1, so it
            ' needs at least one test.
            gs_zspt(gs_numspt) = gs_zspt(gs_numspt - 1) - gs_pasprv
            gs_nspt(gs_numspt) = gs_nspt(gs_numspt - 1)
            gs_d50(gs_numspt) = gs_d50(gs_numspt - 1)
            gs_fc(gs_numspt) = gs_fc(gs_numspt - 1)
            gs_numspt = gs_numspt + 1
        End If

        Call AggiornaTabella()

        gri_spt.Invalidate()
    End Sub

    ''' <summary>
    ''' Removes tests but never goes below one.
    ''' </summary>
    Private Sub bt_elipunto_Click(sender As Object, e As EventArgs) Handles bt_elipunto.Click
        Dim rs, re As Integer
        Dim ncikl, jcikl As Integer

        If gs_numspt = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' When the selection covers every row, the error is shown and then EliminaSondaggioSpt is
        ' called for each number from gs_numspt down to 2, the same loop as EliminaTutto.
        If gri_spt.GriSelRighe(rs, re) = gs_numspt Then
            MessageBox.Show("Impossibile eliminare tutti i sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            For ncikl = gs_numspt To 2 Step -1
                EliminaSondaggioSpt(ncikl)
            Next ncikl
        ElseIf gri_spt.GriSelRighe(rs, re) > 0 Then
            ' The same index rs is passed once per selected row, re - rs + 1 times in all.
            For jcikl = rs To re
                EliminaSondaggioSpt(rs)
            Next jcikl
        Else
            ' With no selection, only the count is lowered; the last entry's values stay in the
            ' arrays beyond the count.
            gs_numspt = gs_numspt - 1
        End If

        Call AggiornaTabella()

        gri_spt.Invalidate()
    End Sub

    Private Sub Incolla_Click(sender As Object, e As EventArgs) Handles Incolla.Click
        Try
            IncollaExcel()
        Catch ex As Exception
            MessageBox.Show("Errore nella trasposizione dati, controllare i dati da Excel.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The refresh runs even after a failed paste, with events off so refilling the grid is not
        ' taken as user edits.
        b_eventoff = True
        Call AggiornaTabella()
        b_eventoff = False
    End Sub

    ''' <summary>
    ''' Reads four-column CSV data from the clipboard and replaces the whole test list with it.
    ''' </summary>
    Private Sub IncollaExcel()
        Dim ncikl, ncr, ncc As Integer
        Dim msgnce As Boolean = False
        Dim data_in(,) As String

        If AppAppunti.CsvDisponibili Then
            ' The first value returned is used as the number of data rows, the second as the
            ' number of columns, which must be exactly 4.
            AppAppunti.CSVDimensioni(ncc, ncr)

            If ncr = 4 Then
                data_in = AppAppunti.CSVIncolla
                data_in = gri_spt.GriTraduciValoriStringhe(data_in)
                ' More than 500 rows is refused before anything is parsed or stored.
                If ncc > 500 Then
                    MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' Every row is parsed before the count and the arrays are changed, so a parse error
                ' leaves the previous tests as they were.
                Dim d(ncc - 1, 3) As Double
                For ncikl = 0 To ncc - 1
                    For j As Integer = 0 To 3
                        ' Double.Parse follows the current culture, and any cell it rejects throws
                        ' up to Incolla_Click's handler.
                        d(ncikl, j) = Double.Parse(data_in(ncikl, j))
                    Next
                Next ncikl
                gs_numspt = ncc

                For ncikl = 0 To ncc - 1
                    ' Pasted values are taken in the grid's scale and converted the same way as
                    ' typed edits: depth divided by 100, d50 multiplied by 10.
                    gs_zspt(ncikl) = d(ncikl, 0) / 100
                    gs_nspt(ncikl) = d(ncikl, 1)
                    gs_d50(ncikl) = d(ncikl, 2) * 10
                    gs_fc(ncikl) = d(ncikl, 3)

                Next ncikl
                ' A positive depth only raises a warning; the pasted data stays stored as it is.
                For ncikl = 0 To ncc - 1
                    If gs_zspt(ncikl) > 0 Then
                        msgnce = True
                        Exit For
                    End If
                Next

                If msgnce = True Then
                    MessageBox.Show("Le quote dei sondaggi devono essere negative!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("Incollare quattro colonne di dati!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Nessun dato ''copiato'' da Excel in memoria.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Calls EliminaSondaggioSpt for each number from gs_numspt down to 2, then redraws.
    ''' </summary>
    Private Sub EliminaTutto_Click(sender As Object, e As EventArgs) Handles EliminaTutto.Click
        Dim ncikl As Integer

        For ncikl = gs_numspt To 2 Step -1
            EliminaSondaggioSpt(ncikl)
        Next ncikl

        AggiornaTabella()
    End Sub

    ''' <summary>
    ''' The final depth arrives in centimetres and only strictly negative values are stored,
    ''' converted to metres; a zero or positive value only sets the error text and leaves
    ''' ConsentiModifica untouched.
    ''' </summary>
    Private Sub num_zultima_ISNumTextChanging(sender As Object, e As CtrNumero.ISNumTextChangingEventArgs) Handles num_zultima.ISNumTextChanging
        err_prov.SetError(num_zultima, "")

        If e.ValoreNuovo < 0 Then
            e.ConsentiModifica = True
            gs_zultim = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.Centimetro, UMis.UnitaLunghezza.Metro)
            ' Refreshes the box and checkboxes from the newly stored gs_zultim, reapplying the
            ' flag rules.
            AggiornaControlli()
        Else
            err_prov.SetError(num_zultima, "Valore non corretto")
        End If
    End Sub

    ''' <summary>
    ''' Appends tests down to the final depth gs_zultim, spaced gs_pasprv apart, with blow count,
    ''' d50 and FC set to 0.
    ''' </summary>
    Private Sub Ctr_AggiungiSondaggi_Click(sender As Object, e As EventArgs) Handles Ctr_AggiungiSondaggi.Click

        'Attento ! devi usare tutto con il metro e non il cm
        If num_zultima.NumValore >= 0 Then
            MessageBox.Show("La quota definita deve essere negativa", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Nothing is added when the last test is already at or below the final depth.
        If gs_zspt(gs_numspt - 1) <= gs_zultim Then Exit Sub

        ' A test is added only while the next depth stays at or above gs_zultim: last -3.0, step
        ' 1.5, final -7.0 add -4.5 and -6.0, then stop because -7.5 is below -7.0.
        Do While gs_zspt(gs_numspt - 1) - gs_pasprv >= gs_zultim

            ' Stops at 500 with the tests added so far kept.
            If gs_numspt = 500 Then
                MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Do
            End If

            gs_zspt(gs_numspt) = gs_zspt(gs_numspt - 1) - gs_pasprv
            gs_nspt(gs_numspt) = 0
            gs_d50(gs_numspt) = 0
            gs_fc(gs_numspt) = 0
            gs_numspt += 1
        Loop

        Call AggiornaTabella()
    End Sub

    ''' <summary>
    ''' The grid handlers already wrote every edit into the shared data, so confirming only closes
    ''' the form.
    ''' </summary>
    Private Sub Conferma_Click(sender As Object, e As EventArgs) Handles Conferma.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancelling first restores the copy taken at load, undoing every edit, paste, addition and
    ''' deletion made in this dialog.
    ''' </summary>
    Private Sub Annulla_Click(sender As Object, e As EventArgs) Handles Annulla.Click
        backup_ripristina()
        Me.Close()
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Scalo il form in base alle dpi dell'hardware
        WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Opens SPTcorrezione as a modal dialog owned by this form; the grid is not refreshed here
    ''' after it closes.
    ''' </summary>
    Private Sub Correzione_Click(sender As Object, e As EventArgs) Handles Correzione.Click
        Dim frm_corr As New SPTcorrezione
        frm_corr.ShowDialog(Me)
    End Sub
End Class
