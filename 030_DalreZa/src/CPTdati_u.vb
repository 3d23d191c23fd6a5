' Dialog for editing the shared point table held in the gs_ arrays (depth, qc, fs, u1, u2, u3),
' the count gs_numcpt and the final depth gs_zultim. On load it copies those globals into private
' bk_ arrays and then fills the grid from them. Every accepted grid edit, paste, insertion or
' deletion writes straight into the globals, so Conferma only closes while Annulla copies the
' backup back. Grid values are the stored values scaled by 100 for depth and by 10 for the five
' pressure columns, and every write path divides by the same factor. The b_eventoff flag mutes the
' grid's change handler while code refills the table, and insert paths refuse to grow past 2000
' rows.
Imports MideVan

Public Class CPTdati_u
#Region " Variabili private "
    ''' <summary>
    ''' True while code refills the grid, so gri_cpt_ISGriTextChanging neither checks nor stores the
    ''' writes made meanwhile; only Load and the paste refresh raise it.
    ''' </summary>
    Dim b_eventoff As Boolean
    ''' <summary>
    ''' Copies of the globals taken in backup_crea; each array has 2001 slots (upper bound 2000),
    ''' enough for the 2000-row limit the insert paths enforce.
    ''' </summary>
    Dim bk_numcpt As Integer
    Dim bk_zcpt(2000) As Double
    Dim bk_qc(2000) As Double
    Dim bk_fs(2000) As Double
    Dim bk_u1(2000) As Double
    Dim bk_u2(2000) As Double
    Dim bk_u3(2000) As Double
    Dim bk_zultim As Double
#End Region

#Region " Init "
    ''' <summary>
    ''' Takes the backup before anything can change the globals, so Annulla returns to the state the
    ''' form opened with; the grid and final-depth control are then filled with b_eventoff raised.
    ''' </summary>
    Private Sub CPTdati_u_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        backup_crea()
        b_eventoff = True
        gs_cpt_attfs = True

        AggiornaTabella()

        'Opzioni quota ultimo sondaggio
        AggiornaControlli()

        b_eventoff = False
    End Sub
    Sub AggiornaControlli()
        ' Shows gs_zultim, kept in metres, converted to centimetres, the same scale as the depth
        ' column (×100); clearing the error provider drops any earlier rejection mark.
        num_zultima.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        num_zultima.NumValore = UMis.ConvertiLunghezza(gs_zultim, UMis.UnitaLunghezza.Metro, UMis.UnitaLunghezza.Centimetro)
        err_prov.SetError(num_zultima, "")
    End Sub
#End Region

#Region " Backup "
    Private Sub backup_crea()
        Dim i As Integer

        ' Only the first gs_numcpt entries are copied; slots past the count are not saved, and the
        ' code here reads no slot past the count.
        bk_numcpt = gs_numcpt
        For i = 0 To gs_numcpt - 1
            bk_zcpt(i) = gs_zcpt(i)
            bk_qc(i) = gs_qc(i)
            bk_fs(i) = gs_fs(i)
            bk_u1(i) = gs_u1(i)
            bk_u2(i) = gs_u2(i)
            bk_u3(i) = gs_u3(i)
        Next

        bk_zultim = gs_zultim
    End Sub
    Private Sub backup_ripristina()
        Dim i As Integer

        ' Restores the count and then the same number of entries, giving back exactly what
        ' backup_crea saw; rows added since then stay in the arrays beyond the count.
        gs_numcpt = bk_numcpt
        For i = 0 To bk_numcpt - 1
            gs_zcpt(i) = bk_zcpt(i)
            gs_qc(i) = bk_qc(i)
            gs_fs(i) = bk_fs(i)
            gs_u1(i) = bk_u1(i)
            gs_u2(i) = bk_u2(i)
            gs_u3(i) = bk_u3(i)
        Next

        gs_zultim = bk_zultim
    End Sub
#End Region

#Region " Gestione tabella "
    'Forza la struttura della tabella
    '--------------------------------
    Private Sub AggiornaTabella()
        Dim i As Integer

        With gri_cpt
            ' Columns are rebuilt only when the row or column count no longer matches; otherwise
            ' only headers and values are rewritten, keeping widths and formats.
            If .GriNumRig <> gs_numcpt Or .GriNumCol <> 6 Then
                .GriTitoloRigAlt = 24
                .GriTitoloColLar = 60
                ' Sizes the grid to gs_numcpt rows by six columns; all six share the green header
                ' colour, Round rounding and a unit index from g_dp.UnitaMisura, with 2 decimals
                ' for depth and 3 for the pressures.
                .GriImposta(gs_numcpt, 6, False)

                'Prima colonna
                .GriTitoloColonne(0).Larghezza = 50
                .GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                .GriTitoloColonne(0).Titolo = "Z"
                .GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
                .GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
                .GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
                .GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Round
                .GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

                'Seconda colonna
                .GriTitoloColonne(1).Larghezza = 80
                .GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                .GriTitoloColonne(1).Titolo = "qc"
                .GriTitoloColonne(1).Descrizione = "|Resistenza alla punta|"
                .GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Pressione
                .GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
                .GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Round
                .GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3

                'Terza colonna
                .GriTitoloColonne(2).Larghezza = 80
                .GriTitoloColonne(2).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                .GriTitoloColonne(2).Titolo = "fs"
                .GriTitoloColonne(2).Descrizione = "|Resistenza laterale|"
                .GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Pressione
                .GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
                .GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Round
                .GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3

                'Quarta colonna
                .GriTitoloColonne(3).Larghezza = 80
                .GriTitoloColonne(3).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                .GriTitoloColonne(3).Titolo = "u1"
                .GriTitoloColonne(3).Descrizione = "|Pressione interstiziale misurata sul vertice della punta conica|"
                .GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Pressione
                .GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
                .GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Round
                .GriTitoloColonne(3).TipoDatoOpzioniNumero.Decimali = 3

                'Quinta colonna
                .GriTitoloColonne(4).Larghezza = 80
                .GriTitoloColonne(4).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                .GriTitoloColonne(4).Titolo = "u2"
                .GriTitoloColonne(4).Descrizione = "|Pressione interstiziale misurata alla base della punta conica|"
                .GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Pressione
                .GriTitoloColonne(4).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
                .GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Round
                .GriTitoloColonne(4).TipoDatoOpzioniNumero.Decimali = 3

                'Sesta colonna
                .GriTitoloColonne(5).Larghezza = 80
                .GriTitoloColonne(5).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                .GriTitoloColonne(5).Titolo = "u3"
                .GriTitoloColonne(5).Descrizione = "|Pressione interstiziale misurata dietro al manicotto|"
                .GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Pressione
                .GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
                .GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Round
                .GriTitoloColonne(5).TipoDatoOpzioniNumero.Decimali = 3
            End If

            'Dati
            For i = 0 To gs_numcpt - 1
                'Intestazione della riga
                .GriTitoloRighe(i).ColSfondo = Color.FromArgb(255, 232, 255, 232)
                ' Row headers are 1-based (index 0 shows 1 and "Punto 1") while the arrays stay
                ' 0-based.
                .GriTitoloRighe(i).Titolo = i + 1
                .GriTitoloRighe(i).Descrizione = "Punto " & i + 1

                'Dati
                .GriValoreNumero(i, 0) = gs_zcpt(i) * 100.0F
                ' Pressures are shown ×10 while depth is shown ×100; a stored depth of -1.5
                ' displays as -150 and a qc of 2.5 as 25, and the change handler divides by the
                ' same factors.
                .GriValoreNumero(i, 1) = gs_qc(i) * 10.0F
                .GriValoreNumero(i, 2) = gs_fs(i) * 10.0F
                .GriValoreNumero(i, 3) = gs_u1(i) * 10.0F
                .GriValoreNumero(i, 4) = gs_u2(i) * 10.0F
                .GriValoreNumero(i, 5) = gs_u3(i) * 10.0F
            Next
        End With
        NumeroDati.Text = "Il numero di prove eseguite è: " & gs_numcpt
    End Sub

    'Gestione modifiche
    '------------------
    Private Sub gri_cpt_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_cpt.ISGriTextChanging
        ' Writes made while the flag is raised are neither validated nor copied into the arrays.
        If b_eventoff Then Exit Sub

        ' Each column validates before storing: depth must be zero or negative, the five pressures
        ' zero or positive; a rejected value sets ConsentiModifica False and leaves the array
        ' unchanged. Example: typing -250 in column 0 stores -2.5, typing 12 in column 1 stores
        ' 1.2.
        Select Case e.ICol
            Case 0
                If e.ValoreNumeroNuovo <= 0.0 Then
                    gs_zcpt(e.IRig) = e.ValoreNumeroNuovo / 100.0
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                If e.ValoreNumeroNuovo >= 0.0 Then
                    gs_qc(e.IRig) = e.ValoreNumeroNuovo / 10.0
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 2
                If e.ValoreNumeroNuovo >= 0.0 Then
                    gs_fs(e.IRig) = e.ValoreNumeroNuovo / 10.0
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 3
                If e.ValoreNumeroNuovo >= 0.0 Then
                    gs_u1(e.IRig) = e.ValoreNumeroNuovo / 10.0
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 4
                If e.ValoreNumeroNuovo >= 0.0 Then
                    gs_u2(e.IRig) = e.ValoreNumeroNuovo / 10.0
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case 5
                If e.ValoreNumeroNuovo >= 0.0 Then
                    gs_u3(e.IRig) = e.ValoreNumeroNuovo / 10.0
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                ' Any column index beyond the six is refused.
                e.ConsentiModifica = False
        End Select
    End Sub
#End Region

#Region " Controlli "
    'Aggiunge un punto
    '-----------------
    Private Sub bt_aggpunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_aggpunto.Click
        Dim ri As Integer
        Dim rf As Integer

        ' 2000 is the most rows the arrays and backup are sized for; at that count nothing is
        ' added.
        If gs_numcpt = 2000 Then
            MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' GriSelRighe returns the number of selected rows and fills ri and rf with the first and
        ' last; with a selection the new point is handed to AggiungiSondaggioCpt at ri.
        If gri_cpt.GriSelRighe(ri, rf) > 0 Then 'Aggiunta per selezione
            AggiungiSondaggioCpt(ri)
        Else 'Aggiunta in coda
            ' Appends a copy of the last row one gs_pasprv step deeper; last depth -3.0 with step
            ' 0.2 gives -3.2. It reads index gs_numcpt - 1, so it relies on at least one row being
            ' present.
            gs_zcpt(gs_numcpt) = gs_zcpt(gs_numcpt - 1) - gs_pasprv
            gs_qc(gs_numcpt) = gs_qc(gs_numcpt - 1)
            gs_fs(gs_numcpt) = gs_fs(gs_numcpt - 1)
            gs_u1(gs_numcpt) = gs_u1(gs_numcpt - 1)
            gs_u2(gs_numcpt) = gs_u2(gs_numcpt - 1)
            gs_u3(gs_numcpt) = gs_u3(gs_numcpt - 1)
            gs_numcpt += 1
        End If

        ' The table is refilled because the row count changed; GriImposta runs again since
        ' GriNumRig no longer matches.
        AggiornaTabella()
        gri_cpt.Invalidate()
    End Sub
    'Elimina un punto
    '----------------
    Private Sub bt_elipunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elipunto.Click
        Dim ri As Integer
        Dim rf As Integer
        Dim i As Integer
        Dim j As Integer

        ' A single remaining row is never removed here.
        If gs_numcpt = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' When every row is selected the message is shown and EliminaSondaggioCpt is called for i
        ' from gs_numcpt down to 2, the same loop EliminaTutto_Click uses.
        If gri_cpt.GriSelRighe(ri, rf) = gs_numcpt Then
            MessageBox.Show("Impossibile eliminare tutti i sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            For i = gs_numcpt To 2 Step -1
                EliminaSondaggioCpt(i)
            Next

        ElseIf gri_cpt.GriSelRighe(ri, rf) > 0 Then
            ' Calls EliminaSondaggioCpt rf - ri + 1 times, always with ri; selecting rows 3 to 5
            ' gives three calls at 3.
            For j = ri To rf
                'Una alla volta altrimenti in salita sbaglia
                EliminaSondaggioCpt(ri)
            Next
        Else
            ' With no selection the last row is dropped by lowering the count only; its values
            ' stay in the arrays beyond the count.
            gs_numcpt -= 1
        End If

        AggiornaTabella()
        gri_cpt.Invalidate()
    End Sub

    'Incolla da excel
    '----------------
    Private Sub Incolla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Incolla.Click
        ' Any exception from the import, such as a cell that Double.Parse rejects, ends up in this
        ' one message.
        Try
            IncollaExcel()
        Catch ex As Exception
            MessageBox.Show("Errore nella trasposizione dati, controllare i dati da Excel.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The grid is refilled whether the import succeeded or not, with b_eventoff raised so the
        ' refill is not taken as user edits.
        b_eventoff = True
        AggiornaTabella()
        b_eventoff = False
    End Sub
    Private Sub IncollaExcel()
        Dim i As Integer
        Dim numcpt As Integer
        Dim numcol As Integer
        Dim s As String(,)
        Dim err As Boolean

        err = False

        ' Requires CSV data on the clipboard and exactly six columns, one per grid column in the
        ' same order; other widths are refused before anything is read.
        If AppAppunti.CsvDisponibili Then
            AppAppunti.CSVDimensioni(numcpt, numcol)
            '
            If numcol = 6 Then
                s = AppAppunti.CSVIncolla

                ' Cell text passes through the grid's own translation before parsing; Double.Parse
                ' then uses the current culture's number format.
                s = gri_cpt.GriTraduciValoriStringhe(s)

                ' The row limit is checked before any global is touched.
                If numcpt > 2000 Then
                    MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' s(riga, colonna); every cell is parsed before the arrays are changed.
                Dim v(numcpt - 1, 5) As Double
                For i = 0 To numcpt - 1
                    For j As Integer = 0 To 5
                        v(i, j) = Double.Parse(s(i, j))
                    Next
                Next
                For i = 0 To numcpt - 1
                    ' Pasted values are in grid scale, so they are divided by the same factors as
                    ' a typed edit: 150 in the first column becomes 1.5.
                    gs_zcpt(i) = v(i, 0) / 100.0
                    gs_qc(i) = v(i, 1) / 10.0
                    gs_fs(i) = v(i, 2) / 10.0
                    gs_u1(i) = v(i, 3) / 10.0
                    gs_u2(i) = v(i, 4) / 10.0
                    gs_u3(i) = v(i, 5) / 10.0
                Next
                ' The count becomes the pasted row count, replacing the old rows rather than
                ' appending to them.
                gs_numcpt = numcpt
                ' Depth sign is checked only after the import, so a positive depth triggers the
                ' warning but the pasted values stay stored.
                For i = 0 To numcpt - 1
                    If gs_zcpt(i) > 0 Then
                        err = True
                        Exit For
                    End If
                Next
                If err Then
                    MessageBox.Show("Le quote dei sondaggi devono essere negative!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("Incollare sei colonne di dati!", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("Nessun dato ''copiato'' da Excel in memoria.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    'Elimina tutti
    '-------------
    Private Sub EliminaTutto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaTutto.Click
        Dim i As Integer

        ' Calls EliminaSondaggioCpt from the current count down to 2, descending like the all-rows
        ' branch of bt_elipunto_Click.
        For i = gs_numcpt To 2 Step -1
            EliminaSondaggioCpt(i)
        Next

        AggiornaTabella()
    End Sub

    'Quota ultimo sondaggio
    '----------------------
    Private Sub num_zultima_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_zultima.ISNumTextChanging
        err_prov.SetError(num_zultima, "")
        ' Only strictly negative values are taken here, while the grid's depth column also allows
        ' zero; a refused value is marked on the error provider instead.
        If e.ValoreNuovo < 0.0 Then
            e.ConsentiModifica = True
            ' The control's value is in centimetres and gs_zultim is stored in metres; -1200 in
            ' the control stores -12.
            gs_zultim = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.Centimetro, UMis.UnitaLunghezza.Metro)
            ' Refreshing from gs_zultim puts the control back on the stored value and clears the
            ' error mark.
            AggiornaControlli()
        Else
            err_prov.SetError(num_zultima, "Valore non corretto")
        End If
    End Sub
    Private Sub Ctr_AggiungiSondaggi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ctr_AggiungiSondaggi.Click
        ' Checks the control's value, which the handler above keeps in step with gs_zultim.
        If num_zultima.NumValore >= 0.0 Then
            MessageBox.Show("La quota definita deve essere negativa", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Nothing is added if the last row is already at or below the final depth.
        If gs_zcpt(gs_numcpt - 1) <= gs_zultim Then Exit Sub

        ' Adds zero-valued rows one gs_pasprv step apart while the next depth stays at or above
        ' gs_zultim. Example: last -10.0, step 0.5, final -12.0 adds -10.5, -11.0, -11.5 and
        ' -12.0, four rows, then -12.5 fails the test.
        Do While gs_zcpt(gs_numcpt - 1) - gs_pasprv >= gs_zultim
            ' Stops at the 2000-row limit, keeping the rows already added.
            If gs_numcpt = 2000 Then
                MessageBox.Show("Raggiunto il numero limite di sondaggi.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Do
            End If

            gs_zcpt(gs_numcpt) = gs_zcpt(gs_numcpt - 1) - gs_pasprv
            gs_qc(gs_numcpt) = 0.0
            gs_fs(gs_numcpt) = 0.0
            gs_u1(gs_numcpt) = 0.0
            gs_u2(gs_numcpt) = 0.0
            gs_u3(gs_numcpt) = 0.0
            gs_numcpt += 1
        Loop

        AggiornaTabella()
    End Sub
#End Region

#Region " Conferma e annulla "
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' Edits are already in the globals, so closing is all that confirming needs.
        Me.Close()
    End Sub
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Puts back the count, point values and gs_zultim saved at load before closing, undoing
        ' edits, pastes and insertions made in this form.
        backup_ripristina()
        Me.Close()
    End Sub
#End Region

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the form's controls already exist when their fonts are
        ' scaled.
        WGui.ScalaFontDpi(Me, 96)
    End Sub
End Class
