''' <summary>
''' Lets the user pick, for each soil layer, which named SPT correlation to use for each of nine
''' parameters, shown as a grid whose nine columns each offer a drop-down list of names. On load it
''' copies the nine shared gs_spt_* arrays into the local bk_spt_* arrays, then fills the grid from
''' the shared arrays. Each accepted cell edit writes straight into the shared arrays and redraws
''' the grid, with b_eventoff raised so the redraw is not handled as a user edit. Annulla copies the
''' snapshot back before closing, while Chiudi closes and keeps the edits. The grid column order
''' (Dr, Fi, E, G, Cu, M, Eu, Liq, Vs) differs from the order the arrays are declared in, so
''' AggiornaTabella and the edit handler must keep the same column-to-array mapping.
''' </summary>
Public Class Correl_strxstr
    ''' <summary>
    ''' True while the form itself is filling the grid, so ISGriTextChanging returns at once instead
    ''' of writing values back into the shared arrays.
    ''' </summary>
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot of the shared choices taken at load. Each array has indices 0 to 100, so it holds
    ''' 101 layers, and gs_nrostr must not exceed 101 or the copy loops run past the end.
    ''' </summary>
    Dim bk_spt_dr(100) As DrCorrelSPT, bk_spt_fi(100) As FiCorrelSPT, bk_spt_e(100) As ECorrelSPT, bk_spt_cu(100) As CuCorrelSPT
    Dim bk_spt_m(100) As MCorrelSPT, bk_spt_g(100) As GCorrelSPT, bk_spt_liq(100) As LiqCorrelSPT, bk_spt_eu(100) As EuCorrelSPT
    Dim bk_spt_vs(100) As VsCorrelSPT

    ''' <summary>
    ''' The snapshot is taken before the grid is filled, so Annulla restores the state the form
    ''' opened with.
    ''' </summary>
    Private Sub Correl_strxstr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        backup_crea()
        b_eventoff = True
        AggiornaTabella()
        b_eventoff = False
    End Sub
    ''' <summary>
    ''' Copies the first gs_nrostr entries of each shared array into its backup. Entries beyond
    ''' gs_nrostr are left untouched.
    ''' </summary>
    Private Sub backup_crea()
        Dim k As Integer
        For k = 0 To gs_nrostr - 1
            bk_spt_dr(k) = gs_spt_dr(k)
            bk_spt_fi(k) = gs_spt_fi(k)
            bk_spt_e(k) = gs_spt_e(k)
            bk_spt_cu(k) = gs_spt_cu(k)
            bk_spt_m(k) = gs_spt_m(k)
            bk_spt_g(k) = gs_spt_g(k)
            bk_spt_liq(k) = gs_spt_liq(k)
            bk_spt_eu(k) = gs_spt_eu(k)
            bk_spt_vs(k) = gs_spt_vs(k)
        Next
    End Sub
    ''' <summary>
    ''' Reverse of backup_crea. It uses the current gs_nrostr, so it restores the same layers only
    ''' if the layer count has not changed since load.
    ''' </summary>
    Private Sub backup_ripristina()
        Dim k As Integer
        For k = 0 To gs_nrostr - 1
            gs_spt_dr(k) = bk_spt_dr(k)
            gs_spt_fi(k) = bk_spt_fi(k)
            gs_spt_e(k) = bk_spt_e(k)
            gs_spt_cu(k) = bk_spt_cu(k)
            gs_spt_m(k) = bk_spt_m(k)
            gs_spt_g(k) = bk_spt_g(k)
            gs_spt_liq(k) = bk_spt_liq(k)
            gs_spt_eu(k) = bk_spt_eu(k)
            gs_spt_vs(k) = bk_spt_vs(k)
        Next
    End Sub
    ''' <summary>
    ''' Each of these functions gives the drop-down items for one grid column, and each list ends
    ''' with the entry "Nessuno". AggiornaTabella builds a new array on each call.
    ''' </summary>
    Private Function ArraySptDr() As String()
        Return New String() {"Skempton", "GibbsHolts", "Meyerhof", "Bazaraa", "CubriIsch", "SchulMeze", "Nessuno"}

    End Function
    Private Function ArraySptFi() As String()
        Return New String() {"ShifukRBS", "ShifukJNR", "DeMello", "Pechans", "Mitchell", "Hathuc", "Schmert75", "Schmert78", "Owasiwas", "Sowers", "Malcev", "Meyer1", "Meyer2", "Nessuno"}
    End Function
    Private Function ArraySptE() As String()
        Return New String() {"Stroud", "Burbur", "Jamiol", "Tornag", "Schmer", "DApoll", "SchMen", "Webb", "Nessuno"}
    End Function
    Private Function ArraySptG() As String()
        Return New String() {"OhtaGoto", "OhsaIwas", "CrespVan", "Nessuno"}
    End Function
    Private Function ArraySptCu() As String()
        Return New String() {"TerzPeck", "dm7", "Sanglera", "ShioFuk", "Nessuno"}
    End Function
    Private Function ArraySptM() As String()
        Return New String() {"Farrent", "MenzMal", "Nessuno"}
    End Function
    Private Function ArraySptLiq() As String()
        Return New String() {"SeedIdr", "Iwasaki", "Seed", "TokiYos", "Nessuno"}
    End Function
    Private Function ArraySptEu() As String()
        Return New String() {"Stroud", "Nessuno"}
    End Function
    Private Function ArraySptVs() As String()
        Return New String() {"OhtGoto", "YoshMot", "Nessuno"}
    End Function
    Private Sub AggiornaTabella()
        ' The columns are rebuilt only when the grid's shape no longer matches gs_nrostr rows by 9
        ' columns. For example, with 5 layers and an existing 5x9 grid, this block is skipped and
        ' only the value loop below runs.
        If ((gri_strat.GriNumRig <> gs_nrostr) Or (gri_strat.GriNumCol <> 9)) Then
            With gri_strat
                .GriTitoloRigAlt = 24 : .GriTitoloColLar = 50
                ' Sizes the grid to one row per layer and nine columns before the column headers
                ' below are set.
                .GriImposta(gs_nrostr, 9, False)
                'Stabilisce larghezza ed intestazione delle colonne
                With .GriTitoloColonne.Item(0)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "Dr" : .Descrizione = "|Densità relativa|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptDr()
                End With
                With .GriTitoloColonne.Item(1)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "Fi" : .Descrizione = "|Angolo di attrito|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptFi()
                End With
                With .GriTitoloColonne.Item(2)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "E" : .Descrizione = "|Modulo di Joung|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptE()
                End With
                With .GriTitoloColonne.Item(3)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "G" : .Descrizione = "|Modulo di taglio|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptG()
                End With
                With .GriTitoloColonne.Item(4)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "Cu" : .Descrizione = "|Coesione non drenata|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptCu()
                End With
                With .GriTitoloColonne.Item(5)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "M" : .Descrizione = "|Modulo di deformazione edometrica|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptM()
                End With
                With .GriTitoloColonne.Item(6)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "Eu" : .Descrizione = "|Modulo elastico non drenato|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptEu()
                End With
                With .GriTitoloColonne.Item(7)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "Liq" : .Descrizione = "|Potenziale di liquefazione|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptLiq()
                End With
                With .GriTitoloColonne.Item(8)
                    .Larghezza = 65
                    .ColSfondo = System.Drawing.Color.Azure
                    .Titolo = "Vs" : .Descrizione = "|Velocità onde di taglio|" : .TipoDato = MideVan.CtrGriStringhe.TabTipoDato.ElencoStringhe
                    .TipoDatoElenco = ArraySptVs()
                End With

            End With
        End If
        Dim k As Integer
        ' Fills one row per layer with 1-based titles, so k = 0 gives "Strato 1", and copies that
        ' layer's nine current choices from the shared arrays.
        For k = 0 To gs_nrostr - 1
            With gri_strat
                .GriTitoloRigAlt = 24 : .GriTitoloColLar = 50
                'Stabilisce larghezza ed intestazione delle righe
                .GriTitoloRighe.Item(k).ColSfondo = Color.Azure
                .GriTitoloRighe.Item(k).Titolo = "Strato " & k + 1
                .GriTitoloRighe.Item(k).Descrizione = "Strato " & k + 1
                ' The column indices here must match the Select Case in
                ' gri_strat_ISGriTextChanging. Note that G is column 3 and Cu is column 4.
                .GriValoreIndice(k, 0) = gs_spt_dr(k)
                .GriValoreIndice(k, 1) = gs_spt_fi(k)
                .GriValoreIndice(k, 2) = gs_spt_e(k)
                .GriValoreIndice(k, 3) = gs_spt_g(k)
                .GriValoreIndice(k, 4) = gs_spt_cu(k)
                .GriValoreIndice(k, 5) = gs_spt_m(k)
                .GriValoreIndice(k, 6) = gs_spt_eu(k)
                .GriValoreIndice(k, 7) = gs_spt_liq(k)
                .GriValoreIndice(k, 8) = gs_spt_vs(k)
            End With
        Next
    End Sub
    ''' <summary>
    ''' Handles a cell edit: it stores the newly chosen list value in the shared array for that
    ''' column, at row e.IRig, and accepts the change. Any other column index rejects it.
    ''' </summary>
    Private Sub gri_strat_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_strat.ISGriTextChanging
        ' Set during AggiornaTabella, so grid updates made by code are not written back.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                gs_spt_dr(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 1
                gs_spt_fi(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 2
                gs_spt_e(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 3
                gs_spt_g(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 4
                gs_spt_cu(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 5
                gs_spt_m(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 6
                gs_spt_eu(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 7
                gs_spt_liq(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            Case 8
                gs_spt_vs(e.IRig) = e.ValoreElencoStringheNuovo : e.ConsentiModifica = True
            ' Columns outside 0 to 8 are refused, but the grid is still redrawn below.
            Case Else
                e.ConsentiModifica = False
        End Select
        ' Redraws the whole grid from the shared arrays after every edit. The flag stops the
        ' redraw from re-entering this handler.
        b_eventoff = True
        AggiornaTabella()
        b_eventoff = False
    End Sub

    Private Sub MediaStrato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediaStrato.Click
        ' Opened modally, after the edits have already been written into the shared arrays.
        Dim Risultati_utente_media As New Risultati_utente_media
        Risultati_utente_media.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the results dialog modally and leaves this form open, so no choice is reverted here.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        Dim Risultati_utente As New Risultati_utente
        Risultati_utente.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closes without calling backup_ripristina, so all edits made in the grid remain in the shared
    ''' arrays.
    ''' </summary>
    Private Sub Chiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chiudi.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restore comes before Close so the shared arrays are back to their load-time values once the
    ''' form is gone.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        backup_ripristina()
        Me.Close()
    End Sub
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Asks for the manual at a fixed reference. Any exception is caught and replaced by a warning
    ''' that points the user to the PDF version.
    ''' </summary>
    Private Sub bt_maunale1_Click(sender As System.Object, e As System.EventArgs) Handles bt_maunale1.Click
        Try
            MideVan03.ApriManuale("", "[Rif.4]", "75")
        Catch ex As Exception
            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
