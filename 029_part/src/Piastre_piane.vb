''' <summary>
''' Works out a plain slab's fire check in either direction between a section size (total thickness
''' hs with axis distance a) and a REI time in minutes, using six fixed rows that pair one with the
''' other. All working values live in shared variables outside the form (piap_calcol, piap_descri,
''' piap_hs_a, piap_rminut, piap_fatto). The radio buttons pick the mode, the combo boxes store the
''' chosen row index, and each calculate button maps that index to the other quantity and shows it.
''' CreaRelazione builds a formatted report from the same variables. Load snapshots mode and
''' description so Annulla can put them back, and b_eventoff mutes the description handler while
''' code writes the text box.
''' </summary>
Public Class Piastre_piane

    'variabili Class
    Private b_eventoff As Boolean           'per gestire gli eventi dovuti al codice
    ''' <summary>
    ''' Snapshot taken at Load and written back only by Annulla; piap_hs_a and piap_rminut are not
    ''' part of it, so they keep what the user last chose.
    ''' </summary>
    Dim bk_piap_calcol As Integer       'per backup piap_calcol
    Dim bk_piap_descri As String        'per backup piap_descri

    Private Sub Piastre_piane_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The snapshot comes first, before the radio assignments below write piap_calcol, so it
        ' holds the mode the form was opened with.
        backup_crea()
        're-inizializzo
        b_eventoff = True
        'di default
        If piap_calcol = 1 Then
            ' Checking the button raises its CheckedChanged, which ignores b_eventoff, so that
            ' handler also sets piap_calcol to 1 and loads the list; CaricaDimensioni below then
            ' loads it again. If piap_calcol is neither 1 nor 2, neither branch runs and the group
            ' boxes keep their designer state.
            rb_calcola_resist.Checked = True 'forza entrata in evento RB relativo a Calcola resist
            gb_calcola_resist.Enabled = True
            rb_calcola_dimensioni.Checked = False
            gb_calcola_dimensioni.Enabled = False

            ' Only the active mode's combo is filled here; the other stays empty until the user
            ' switches mode through its radio button.
            CaricaDimensioni()
        ElseIf piap_calcol = 2 Then
            rb_calcola_dimensioni.Checked = True 'forza entrata in evento RB relativo a Calcola dimensioni
            gb_calcola_dimensioni.Enabled = True
            rb_calcola_resist.Checked = False
            gb_calcola_resist.Enabled = False

            CaricaRminuti()
        End If
        b_eventoff = False

        'aggiorno i controlli e gestione errore
        AggiornaControlli()
    End Sub

    Private Sub backup_crea()
        'crea backup
        bk_piap_calcol = piap_calcol
        bk_piap_descri = piap_descri
    End Sub

    Private Sub backup_ripristina()
        'ripristina da backup
        piap_calcol = bk_piap_calcol
        piap_descri = bk_piap_descri
    End Sub

    'aggiornamento controllli
    Public Sub AggiornaControlli()
        ' Raised while the text box is written below, so txt_descri_TextChanged exits at once and
        ' does not re-validate or re-store the value it was just given.
        b_eventoff = True                       'per bloccare gestione eventi
        txt_descri.Text = piap_descri
        'Gestione errori
        Err_Prov.SetError(txt_descri, "")       'elimino errore
        b_eventoff = False
    End Sub

    Private Sub txt_descri_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_descri.TextChanged
        Dim terr As String
        If b_eventoff = True Then
            Exit Sub
        End If
        'gestione errore
        Err_Prov.SetError(txt_descri, "")  'cancello eventuale errore
        Try
            terr = txt_descri.Text
        Catch ex As Exception
            Err_Prov.SetError(txt_descri, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        ' An empty box shows an error and leaves piap_descri at its previous value. For example,
        ' with "Solaio A" stored, clearing the box flags the error; leaving the field then runs
        ' AggiornaControlli, which puts "Solaio A" back and clears the error.
        If terr = "" Then
            Err_Prov.SetError(txt_descri, "Testo non inserito!")
            Exit Sub
        End If
        piap_descri = terr
    End Sub

    Private Sub txt_descri_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_descri.Leave
        'aggiornamento controllli
        AggiornaControlli()
    End Sub

    ''' <summary>
    ''' Checking one radio button unchecks the other, which raises its CheckedChanged too; the
    ''' Checked test makes that second call do nothing.
    ''' </summary>
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged
        If rb_calcola_resist.Checked Then
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False
            piap_calcol = 1
            CaricaDimensioni()
        End If
    End Sub

    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged
        If rb_calcola_dimensioni.Checked Then
            gb_calcola_resist.Enabled = False
            gb_calcola_dimensioni.Enabled = True
            piap_calcol = 2
            CaricaRminuti()
        End If
    End Sub

    ''' <summary>
    ''' The item order is the row order: the selected index becomes piap_hs_a and is compared with
    ''' piapiane_hs_a members in bt_calcola1, so item i must line up with the member whose value is
    ''' i. Clearing first stops repeated calls from stacking duplicates.
    ''' </summary>
    Public Sub CaricaDimensioni()
        cb_dim_partenza.Items.Clear()
        cb_dim_partenza.BeginUpdate()
        cb_dim_partenza.Items.Add("150/10 [mm]")
        cb_dim_partenza.Items.Add("180/15 [mm]")
        cb_dim_partenza.Items.Add("200/25 [mm]")
        cb_dim_partenza.Items.Add("200/35 [mm]")
        cb_dim_partenza.Items.Add("200/45 [mm]")
        cb_dim_partenza.Items.Add("200/50 [mm]")
        ' Setting SelectedIndex raises cb_dim_partenza_SelectedIndexChanged, which writes the same
        ' index back and clears txt_rei_arrivo. The stored value must be -1 or 0 to 5, or the
        ' ComboBox throws.
        cb_dim_partenza.SelectedIndex = piap_hs_a
        cb_dim_partenza.EndUpdate()
    End Sub

    ''' <summary>
    ''' Same pattern as CaricaDimensioni for the REI list. The index is used directly as a
    ''' Resistenza value, so the six items must stay in the same order as that enum's cases.
    ''' </summary>
    Public Sub CaricaRminuti()
        cb_rminuti.Items.Clear()
        cb_rminuti.BeginUpdate()
        cb_rminuti.Items.Add("30 minuti")
        cb_rminuti.Items.Add("60 minuti")
        cb_rminuti.Items.Add("90 minuti")
        cb_rminuti.Items.Add("120 minuti")
        cb_rminuti.Items.Add("180 minuti")
        cb_rminuti.Items.Add("240 minuti")
        cb_rminuti.SelectedIndex = piap_rminut
        cb_rminuti.EndUpdate()
    End Sub

    Private Sub cb_dim_partenza_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_dim_partenza.SelectedIndexChanged
        piap_hs_a = cb_dim_partenza.SelectedIndex
        ' A changed size clears the old result. Conferma and Relazione test this box for non-empty
        ' text, so a stale result for a different row cannot count.
        txt_rei_arrivo.Text = ""             'cancella eventuali valori precedenti
    End Sub

    ''' <summary>
    ''' Works in two steps: the size row picks a resistance, and the resistance picks the text. For
    ''' example, hs200_a35 gives R120 and shows "120 minuti". The result is also stored in
    ''' piap_rminut, but cb_rminuti is not moved to match.
    ''' </summary>
    Private Sub bt_calcola1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola1.Click

        Select Case piap_hs_a
            Case piapiane_hs_a.hs150_a10
                piap_rminut = Resistenza.R030
            Case piapiane_hs_a.hs180_a15
                piap_rminut = Resistenza.R060
            Case piapiane_hs_a.hs200_a25
                piap_rminut = Resistenza.R090
            Case piapiane_hs_a.hs200_a35
                piap_rminut = Resistenza.R120
            Case piapiane_hs_a.hs200_a45
                piap_rminut = Resistenza.R180
            Case piapiane_hs_a.hs200_a50
                piap_rminut = Resistenza.R240
        End Select

        ' Reads piap_rminut, not the row, so if piap_hs_a matched no case above (e.g. -1 with
        ' nothing selected), the text reflects whatever resistance was already stored.
        Select Case piap_rminut
            Case Resistenza.R030
                txt_rei_arrivo.Text = "30 minuti"
            Case Resistenza.R060
                txt_rei_arrivo.Text = "60 minuti"
            Case Resistenza.R090
                txt_rei_arrivo.Text = "90 minuti"
            Case Resistenza.R120
                txt_rei_arrivo.Text = "120 minuti"
            Case Resistenza.R180
                txt_rei_arrivo.Text = "180 minuti"
            Case Resistenza.R240
                txt_rei_arrivo.Text = "240 minuti"
        End Select
    End Sub

    Private Sub cb_rminuti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_rminuti.SelectedIndexChanged
        ' The combo index is taken as the Resistenza value with no lookup, which relies on the
        ' item order set in CaricaRminuti.
        piap_rminut = cb_rminuti.SelectedIndex()
        txt_dim_arrivo.Text = ""             'cancella eventuali valori precedenti
    End Sub

    ''' <summary>
    ''' Reverse of bt_calcola1: the resistance picks both the display text and the stored size row.
    ''' For example, the third item "90 minuti" maps to R090, which shows "200mm/25mm" and sets
    ''' piap_hs_a to hs200_a25. An unmatched value leaves both the text and piap_hs_a unchanged.
    ''' </summary>
    Private Sub bt_calcola2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola2.Click

        Select Case piap_rminut
            Case Resistenza.R030
                txt_dim_arrivo.Text = "150mm/10mm"
                piap_hs_a = piapiane_hs_a.hs150_a10
            Case Resistenza.R060
                txt_dim_arrivo.Text = "180mm/15mm"
                piap_hs_a = piapiane_hs_a.hs180_a15
            Case Resistenza.R090
                txt_dim_arrivo.Text = "200mm/25mm"
                piap_hs_a = piapiane_hs_a.hs200_a25
            Case Resistenza.R120
                txt_dim_arrivo.Text = "200mm/35mm"
                piap_hs_a = piapiane_hs_a.hs200_a35
            Case Resistenza.R180
                txt_dim_arrivo.Text = "200mm/45mm"
                piap_hs_a = piapiane_hs_a.hs200_a45
            Case Resistenza.R240
                txt_dim_arrivo.Text = "200mm/50mm"
                piap_hs_a = piapiane_hs_a.hs200_a50
        End Select
    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' A result in either box is enough to mark the job done. piap_fatto is only ever set to
        ' True here, and the form closes whether or not it is set.
        If (txt_rei_arrivo.Text <> "" Or txt_dim_arrivo.Text <> "") Then
            piap_fatto = True
        End If
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Only mode and description go back to their opening values before closing.
        backup_ripristina()
        Me.Close()
    End Sub

    Private Sub Relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relazione.Click
        ' The report needs a result for the active mode; a result still showing in the other
        ' mode's box does not satisfy the test.
        If (piap_calcol = 1 And txt_rei_arrivo.Text <> "") Or (piap_calcol = 2 And txt_dim_arrivo.Text <> "") Then
            ' CreaRelazione is handed over as a delegate together with the save dialog, so the
            ' report content comes from the variables as they stand at that point.
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)
        Else
            System.Windows.Forms.MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Builds the report as a title followed by paragraphs. Each paragraph is created with rel and
    ''' never added separately, so the order of creation is the order in the report. One paragraph
    ''' style is applied to all of them at the end.
    ''' </summary>
    Public Function CreaRelazione() As MideVan.RelRelazione
        Dim conv As MideVan.UMisConvenzioni = MideVan.UMisConvenzioni.Predefinito
        Dim optT As MideVan.UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito

        Dim rel As MideVan.RelRelazione = New MideVan.RelRelazione

        Dim tit As MideVan.RelETitolo
        Dim par As MideVan.RelEParagrafo
        Dim tes As MideVan.RelTesto

        tit = New MideVan.RelETitolo("Metodo tabellare per il calcolo della resistenza al fuoco secondo l'EN 1992-1-2: 2004", 1, rel)

        ' A paragraph holding only an empty string acts as a blank spacer line; the same pattern
        ' recurs throughout.
        par = New MideVan.RelEParagrafo(rel)
        par.Inserisci("")

        par = New MideVan.RelEParagrafo(rel)
        par.Inserisci("Descrizione caso: " & piap_descri)

        par = New MideVan.RelEParagrafo(rel)
        par.Inserisci("")

        par = New MideVan.RelEParagrafo(rel)
        par.Inserisci("Il calcolo in esame riguarda una piastra piana ")
        par.Inserisci("in cui deve essere verificato il criterio di capacità portante (R), di tenuta o di ")
        par.Inserisci("ermeticità (E) e di isolamento (I).")

        par = New MideVan.RelEParagrafo(rel)
        par.Inserisci("")

        ' Mode 1 reports the chosen size as input and the resistance as the result. Mode 2
        ' reverses the roles. Any other value produces only the shared opening and closing text.
        If piap_calcol = 1 Then
            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("In base ai valori minimi di h")
            ' Subscripts are separate RelTesto pieces: StileCrea is called before setting
            ' Stile.Posizione to Pedice, then the piece is inserted between plain strings, giving
            ' hs, h1 and h2.
            tes = New MideVan.RelTesto("s")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(", dato dalla somma dello spessore della piastra in calcestruzzo h")
            tes = New MideVan.RelTesto("1")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(" e dello spessore del pavimento h")
            tes = New MideVan.RelTesto("2")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(", e di a, distanza assiale delle barre principali, ")
            par.Inserisci("sono stati calcolati i minuti di resistenza REI.")
            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("Dati:")
            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("h")
            tes = New MideVan.RelTesto("s")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(" = ")
            ' Each case finishes the hs line, then starts a new paragraph for a. For example,
            ' hs180_a15 yields "hs = 180 mm" and then "a = 15 mm" on its own line.
            Select Case piap_hs_a
                Case piapiane_hs_a.hs150_a10
                    par.Inserisci("150 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 10 mm")
                Case piapiane_hs_a.hs180_a15
                    par.Inserisci("180 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 15 mm")
                Case piapiane_hs_a.hs200_a25
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 25 mm")
                Case piapiane_hs_a.hs200_a35
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 35 mm")
                Case piapiane_hs_a.hs200_a45
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 45 mm")
                Case piapiane_hs_a.hs200_a50
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 50 mm")
            End Select

            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("")

            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("La resistenza ricavata è REI = ")
            ' Only the minutes text differs per case. It is styled bold after the Select, so the
            ' stated resistance stands out from the sentence that leads into it.
            Select Case piap_rminut
                Case Resistenza.R030
                    tes = New MideVan.RelTesto("30 minuti.")
                Case Resistenza.R060
                    tes = New MideVan.RelTesto("60 minuti.")
                Case Resistenza.R090
                    tes = New MideVan.RelTesto("90 minuti.")
                Case Resistenza.R120
                    tes = New MideVan.RelTesto("120 minuti.")
                Case Resistenza.R180
                    tes = New MideVan.RelTesto("180 minuti.")
                Case Resistenza.R240
                    tes = New MideVan.RelTesto("240 minuti.")
            End Select
            tes.StileCrea()
            tes.Stile.Grassetto = True
            par.Inserisci(tes)

        ElseIf piap_calcol = 2 Then
            ' Same subscript sequence as mode 1, with the sentence worded for dimensions derived
            ' from minutes.
            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("In base ai minuti di resistenza REI sono stati calcolati i valori minimi di h")
            tes = New MideVan.RelTesto("s")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(", dato dalla somma dello spessore della piastra in calcestruzzo h")
            tes = New MideVan.RelTesto("1")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(" e dello spessore del pavimento h")
            tes = New MideVan.RelTesto("2")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(", e di a, distanza assiale delle barre principali.")

            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("La resistenza richiesta è di ")
            ' Here the resistance is input, so it goes in as plain unstyled text, unlike the bold
            ' result in mode 1.
            Select Case piap_rminut
                Case Resistenza.R030
                    par.Inserisci("30 minuti.")
                Case Resistenza.R060
                    par.Inserisci("60 minuti.")
                Case Resistenza.R090
                    par.Inserisci("90 minuti.")
                Case Resistenza.R120
                    par.Inserisci("120 minuti.")
                Case Resistenza.R180
                    par.Inserisci("180 minuti.")
                Case Resistenza.R240
                    par.Inserisci("240 minuti.")
            End Select

            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("")

            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("I valori ottenuti sono:")
            par = New MideVan.RelEParagrafo(rel)
            par.Inserisci("h")
            tes = New MideVan.RelTesto("s")
            tes.StileCrea()
            tes.Stile.Posizione = MideVan.RelStileTes.RelPosTesto.Pedice
            par.Inserisci(tes)
            par.Inserisci(" = ")
            ' Same hs and a output as mode 1; here it is the result derived from the required
            ' minutes.
            Select Case piap_hs_a
                Case piapiane_hs_a.hs150_a10
                    par.Inserisci("150 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 10 mm")
                Case piapiane_hs_a.hs180_a15
                    par.Inserisci("180 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 15 mm")
                Case piapiane_hs_a.hs200_a25
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 25 mm")
                Case piapiane_hs_a.hs200_a35
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 35 mm")
                Case piapiane_hs_a.hs200_a45
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 45 mm")
                Case piapiane_hs_a.hs200_a50
                    par.Inserisci("200 mm")
                    par = New MideVan.RelEParagrafo(rel)
                    par.Inserisci("a = 50 mm")
            End Select
        End If

        ' The closing spacer and the source table reference are added in both modes.
        par = New MideVan.RelEParagrafo(rel)
        par.Inserisci("")

        par = New MideVan.RelEParagrafo(rel)
        par.Inserisci("Tali valori sono stati ricavati dalla tabella 5.9 (Cap. 5.7) dell'EN 1992-1-2:2004.")


        Dim stilP As MideVan.RelStilePar

        ' One paragraph style: justified, Arial, size 10.
        stilP = New MideVan.RelStilePar
        stilP.Nome = "MideVan Paragrafo"              'stile utilizzato
        stilP.Allineamento = MideVan.RelStilePar.RelAllTesto.Giustificato
        stilP.StileTesto.CarTipo = MideVan.RelStileTes.RelCarTipo.Nome
        stilP.StileTesto.CarNome = "Arial"
        stilP.StileTesto.CarAltezza = 10

        ' The style is registered first and then applied by the same name, so Nome must match
        ' between these two calls.
        rel.Stili.StiParInserisci(stilP)
        rel.ParApplicaStile(stilP.Nome)

        Return rel

    End Function

End Class
