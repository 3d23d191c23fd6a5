' Lets the user pick, for each layer (row) and each of eight quantities (column), which named
' correlation to use. On load, the current global per-layer choices are copied into local backup
' arrays, and the grid is then built with events switched off. Each accepted grid edit is written
' straight into the global gs_dp_* arrays and the grid is redrawn. Annulla copies the backup back
' before closing, while Chiudi closes and keeps the edits. b_eventoff must be True around every
' refresh done by code, so that filling cells never runs the edit handler's logic.
Imports MideVan

Public Class str_x_str_dp

    Private Sub str_x_str_dp_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        'Backup delle scelte precedenti (in caso di uscita annullando)
        backup_crea()

        'Eventi disabilitati
        b_eventoff = True

        'Refresh tabella dati
        AggiornaTabella()

        'Eventi abilitati
        b_eventoff = False

    End Sub

    'Evento disabilitato
    Private b_eventoff As Boolean

    'Dichiarazione struttura di backup
    Dim bk_dp_dr(100) As DrCorrelDP
    ''' <summary>
    ''' Each backup array has indices 0 to 100, so it can hold the choices of up to 101 layers. The
    ''' backup and restore routines only touch indices 0 to gs_nrostr - 1.
    ''' </summary>
    Dim bk_dp_fi(100) As FiCorrelDP
    Dim bk_dp_e(100) As ECorrelDP
    Dim bk_dp_cu(100) As CuCorrelDP
    Dim bk_dp_m(100) As MCorrelDP
    Dim bk_dp_g(100) As GCorrelDP
    Dim bk_dp_eu(100) As EuCorrelDP
    Dim bk_dp_vs(100) As VsCorrelDP

    'Routine di BACKUP
    Private Sub backup_crea()
        ' Copies each of the eight global choice arrays into its backup for layers 0 to gs_nrostr
        ' - 1. Entries past that range are left as they were.
        Dim i As Integer
        'Backup statigrafia
        For i = 0 To gs_nrostr - 1
            'determinazione correlazioni
            bk_dp_dr(i) = gs_dp_dr(i)
            bk_dp_fi(i) = gs_dp_fi(i)
            bk_dp_e(i) = gs_dp_e(i)
            bk_dp_cu(i) = gs_dp_cu(i)
            bk_dp_m(i) = gs_dp_m(i)
            bk_dp_g(i) = gs_dp_g(i)
            bk_dp_eu(i) = gs_dp_eu(i)
            bk_dp_vs(i) = gs_dp_vs(i)
        Next i
    End Sub

    'Routine di RIPRISTINO backup
    Private Sub backup_ripristina()
        ' Mirrors backup_crea in the opposite direction. It relies on gs_nrostr being the same as
        ' when the form loaded, because only that many entries were saved.
        Dim i As Integer
        'Ripristino statigrafia
        For i = 0 To gs_nrostr - 1
            'determinazione correlazioni
            gs_dp_dr(i) = bk_dp_dr(i)
            gs_dp_fi(i) = bk_dp_fi(i)
            gs_dp_e(i) = bk_dp_e(i)
            gs_dp_cu(i) = bk_dp_cu(i)
            gs_dp_m(i) = bk_dp_m(i)
            gs_dp_g(i) = bk_dp_g(i)
            gs_dp_eu(i) = bk_dp_eu(i)
            gs_dp_vs(i) = bk_dp_vs(i)
        Next i
    End Sub

    'Funzioni per la gestione delle matrici
    Private Function ArrayDpDr() As String()
        ' Each list function builds a new array on every call and ends with "Nessuno". The array
        ' is assigned as the pick list of one grid column in AggiornaTabella.
        Dim elenco(5) As String
        elenco(0) = "Skempton"
        elenco(1) = "GibbsHolts"
        elenco(2) = "Meyerhof"
        elenco(3) = "Bazaraa"
        elenco(4) = "SchulMeze"
        elenco(5) = "Nessuno"
        Return elenco
    End Function
    Private Function ArrayDpFi() As String()
        Dim elenco(13) As String
        elenco(0) = "ShifukRBS"
        elenco(1) = "ShifukJNR"
        elenco(2) = "DeMello"
        elenco(3) = "Pechans"
        elenco(4) = "Mitchell"
        elenco(5) = "Hathuc"
        elenco(6) = "Schmert75"
        elenco(7) = "Schmert78"
        elenco(8) = "Owasiwas"
        elenco(9) = "Sowers"
        elenco(10) = "Malcev"
        elenco(11) = "Meyer1"
        elenco(12) = "Meyer2"
        elenco(13) = "Nessuno"
        Return elenco
    End Function
    Private Function ArrayDpE() As String()
        Dim elenco(8) As String
        elenco(0) = "Stroud"
        elenco(1) = "Burbur"
        elenco(2) = "Jamiol"
        elenco(3) = "Tornag"
        elenco(4) = "Schmer"
        elenco(5) = "DApoll"
        elenco(6) = "SchMen"
        elenco(7) = "Webb"
        elenco(8) = "Nessuno"
        Return elenco
    End Function
    Private Function ArrayDpG() As String()
        Dim elenco(3) As String
        elenco(0) = "OhtaGoto"
        elenco(1) = "OhsaIwas"
        elenco(2) = "CrespVan"
        elenco(3) = "Nessuno"
        Return elenco
    End Function
    Private Function ArrayDpCu() As String()
        Dim elenco(4) As String
        elenco(0) = "TerzPeck"
        elenco(1) = "dm7"
        elenco(2) = "Sanglera"
        elenco(3) = "ShioFuk"
        elenco(4) = "Nessuno"
        Return elenco
    End Function
    Private Function ArrayDpM() As String()
        Dim elenco(2) As String
        elenco(0) = "Farrent"
        elenco(1) = "MenzMal"
        elenco(2) = "Nessuno"
        Return elenco
    End Function
    Private Function ArrayDpEu() As String()
        Dim elenco(1) As String
        elenco(0) = "Stroud"
        elenco(1) = "Nessuno"
        Return elenco
    End Function
    Private Function ArrayDpVs() As String()
        Dim elenco(2) As String
        elenco(0) = "OhtGoto"
        elenco(1) = "YoshMot"
        elenco(2) = "Nessuno"
        Return elenco
    End Function

    'Routine di aggiornamento tabella scelte correlazioni
    Private Sub AggiornaTabella()

        ' The grid is rebuilt only when its shape differs from gs_nrostr rows by 8 columns. For
        ' example, on first load the row count does not match, so all headers and lists are set.
        ' After an edit the shape matches, so only row titles and cell values are rewritten. That
        ' keeps the per-edit refresh light.
        If gri_strat.GriNumRig <> gs_nrostr Or gri_strat.GriNumCol <> 8 Then

            gri_strat.GriTitoloRigAlt = 24
            gri_strat.GriTitoloColLar = 50
            gri_strat.GriImposta(gs_nrostr, 8, False)

            'Titolo colonne
            gri_strat.GriTitoloColonne(0).Larghezza = 65
            gri_strat.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(0).Titolo = "Dr"
            gri_strat.GriTitoloColonne(0).Descrizione = "|Densità relativa|"
            ' StringheElenco together with TipoDatoElenco makes the column a pick list drawn from
            ' the given names. The same pattern repeats for every column below.
            gri_strat.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            gri_strat.GriTitoloColonne(0).TipoDatoElenco = ArrayDpDr()

            gri_strat.GriTitoloColonne(1).Larghezza = 65
            gri_strat.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(1).Titolo = "Fi"
            gri_strat.GriTitoloColonne(1).Descrizione = "|Angolo di attrito|"
            gri_strat.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            gri_strat.GriTitoloColonne(1).TipoDatoElenco = ArrayDpFi()

            gri_strat.GriTitoloColonne(2).Larghezza = 65
            gri_strat.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(2).Titolo = "E"
            gri_strat.GriTitoloColonne(2).Descrizione = "|Modulo di Joung|"
            gri_strat.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            gri_strat.GriTitoloColonne(2).TipoDatoElenco = ArrayDpE()

            gri_strat.GriTitoloColonne(3).Larghezza = 65
            gri_strat.GriTitoloColonne(3).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(3).Titolo = "G"
            gri_strat.GriTitoloColonne(3).Descrizione = "|Modulo di taglio|"
            gri_strat.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            ' The column order is Dr, Fi, E, G, Cu, M, Eu, Vs. G comes before Cu here, while the
            ' backup routines list Cu first.
            gri_strat.GriTitoloColonne(3).TipoDatoElenco = ArrayDpG()

            gri_strat.GriTitoloColonne(4).Larghezza = 65
            gri_strat.GriTitoloColonne(4).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(4).Titolo = "Cu"
            gri_strat.GriTitoloColonne(4).Descrizione = "|Coesione non drenata|"
            gri_strat.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            gri_strat.GriTitoloColonne(4).TipoDatoElenco = ArrayDpCu()

            gri_strat.GriTitoloColonne(5).Larghezza = 65
            gri_strat.GriTitoloColonne(5).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(5).Titolo = "M"
            gri_strat.GriTitoloColonne(5).Descrizione = "|Modulo di deformazione edometrica|"
            gri_strat.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            gri_strat.GriTitoloColonne(5).TipoDatoElenco = ArrayDpM()

            gri_strat.GriTitoloColonne(6).Larghezza = 65
            gri_strat.GriTitoloColonne(6).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(6).Titolo = "Eu"
            gri_strat.GriTitoloColonne(6).Descrizione = "|Modulo elastico non drenato|"
            gri_strat.GriTitoloColonne(6).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            gri_strat.GriTitoloColonne(6).TipoDatoElenco = ArrayDpEu()

            gri_strat.GriTitoloColonne(7).Larghezza = 65
            gri_strat.GriTitoloColonne(7).ColSfondo = Color.Azure
            gri_strat.GriTitoloColonne(7).Titolo = "Vs"
            gri_strat.GriTitoloColonne(7).Descrizione = "|Velocità onde di taglio|"
            gri_strat.GriTitoloColonne(7).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
            gri_strat.GriTitoloColonne(7).TipoDatoElenco = ArrayDpVs()

        End If

        'Titolo righe
        For i = 0 To gs_nrostr - 1
            ' Row titles are numbered from 1, so layer index 0 is shown as "Strato 1".
            gri_strat.GriTitoloRighe(i).ColSfondo = Color.Azure
            gri_strat.GriTitoloRighe(i).Titolo = "Strato " & i + 1
            gri_strat.GriTitoloRighe(i).Descrizione = "Strato " & i + 1
            'Correlazioni
            gri_strat.GriValoreIndice(i, 0) = gs_dp_dr(i)
            gri_strat.GriValoreIndice(i, 1) = gs_dp_fi(i)
            gri_strat.GriValoreIndice(i, 2) = gs_dp_e(i)
            ' Column 3 is filled from gs_dp_g and column 4 from gs_dp_cu, matching the headers
            ' above and the Case 3 and Case 4 branches of the edit handler. Moving a column means
            ' changing all three places together.
            gri_strat.GriValoreIndice(i, 3) = gs_dp_g(i)
            gri_strat.GriValoreIndice(i, 4) = gs_dp_cu(i)
            gri_strat.GriValoreIndice(i, 5) = gs_dp_m(i)
            gri_strat.GriValoreIndice(i, 6) = gs_dp_eu(i)
            gri_strat.GriValoreIndice(i, 7) = gs_dp_vs(i)
        Next i
    End Sub

    ''' <summary>
    ''' Runs when a cell is about to change. The new list value is stored directly into the global
    ''' array of the matching column, at row e.IRig, and the change is accepted. No copy is kept
    ''' until Annulla restores the backup.
    ''' </summary>
    Private Sub gri_strat_ISGriTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_strat.ISGriTextChanging

        'Controllo su eventi abilitati
        If b_eventoff Then Exit Sub

        'Associazione valore array corrispondente
        Select Case e.ICol
            Case 0
                gs_dp_dr(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 1
                gs_dp_fi(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 2
                gs_dp_e(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 3
                gs_dp_g(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 4
                gs_dp_cu(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 5
                gs_dp_m(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 6
                gs_dp_eu(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 7
                gs_dp_vs(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case Else
                ' Any column index outside 0 to 7 is refused, and no global array is touched.
                e.ConsentiModifica = False
        End Select

        'Aggiornamento tabella
        b_eventoff = True
        ' The refresh runs even when the change was refused, so the grid again shows what the
        ' global arrays hold. The flag set just before makes any event raised by these cell writes
        ' return at once.
        AggiornaTabella()
        b_eventoff = False

    End Sub

    Private Sub MediaStrato_Click(sender As System.Object, e As System.EventArgs) Handles MediaStrato.Click
        ' Opens a modal dialog. The choices made here already sit in the global arrays, and this
        ' form stays open.
        Dim strat As Risultati_utente_media = New Risultati_utente_media
        strat.ShowDialog()
    End Sub

    Private Sub Conferma_Click(sender As System.Object, e As System.EventArgs) Handles Conferma.Click
        ' Nothing is saved or closed before the modal dialog opens. Every accepted edit has
        ' already been written to the global arrays.
        Dim oform As Risultati_utente = New Risultati_utente
        oform.ShowDialog()
    End Sub

    Private Sub Chiudi_Click(sender As System.Object, e As System.EventArgs) Handles Chiudi.Click
        ' Closes without restoring the backup, so every edit made on this form is kept.
        Me.Close()
    End Sub

    Private Sub Annulla_Click(sender As System.Object, e As System.EventArgs) Handles Annulla.Click
        ' The restore must come before Close, so the global arrays go back to the values they had
        ' when the form loaded.
        backup_ripristina()
        Me.Close()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because the font scaling works on the controls it
    ''' creates. 96 is passed as the reference resolution.
    ''' </summary>
    Sub New()

        ' Creazione di tutti i Controlli
        InitializeComponent()

        ' Adattare le dimensioni dei caratteri alla risoluzione del desktop corrente
        WGui.ScalaFontDpi(Me, 96)

    End Sub

    Private Sub bt_maunale1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_maunale1.Click
        Try
            ' If opening the manual at this reference throws any exception, a warning asks the
            ' user to open the PDF version with its own button instead.
            MideVan03.ApriManuale("", "[Rif.4]", "75")
        Catch ex As Exception
            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
