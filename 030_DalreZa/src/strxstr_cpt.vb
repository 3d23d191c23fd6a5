' Dialog that lets the user choose, layer by layer, which correlation to use for each of eight
' parameters, editing the shared gs_cpt_* arrays directly. On load it snapshots those arrays into
' the bk_cpt_* fields. It then fills gri_strat through AggiornaTabella, with one row per layer
' (gs_nrostr) and one dropdown column per parameter. Each accepted cell edit is written straight
' into the globals, so Chiudi keeps the changes while Annulla copies the snapshot back before
' closing. The b_eventoff flag is set around every fill the code itself performs, so those writes
' are not handled as user edits.
Imports MideVan
Public Class strxstr_cpt
    'in Module1 3da linea: dr, fi, E, su, M, G, OCR, Ko
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot of the global choices taken on load, one slot per layer, read back only by
    ''' backup_ripristina; the eight arrays mirror the eight gs_cpt_* globals.
    ''' </summary>
    Private bk_cpt_dr(100) As DrCorrelCPT
    Private bk_cpt_fi(100) As FiCorrelCPT
    Private bk_cpt_e(100) As ECorrelCPT
    Private bk_cpt_su(100) As SuCorrelCPT
    Private bk_cpt_m(100) As MCorrelCPT
    Private bk_cpt_g(100) As GCorrelCPT
    Private bk_cpt_ocr(100) As OCRCorrelCPT
    Private bk_cpt_k0(100) As KoCorrelCPT

    ''' <summary>
    ''' The backup is taken before any edit can reach the globals, and the first fill runs with
    ''' b_eventoff set so populating the cells does not run the edit logic.
    ''' </summary>
    Private Sub strxstr_cpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        backup_crea()
        b_eventoff = True
        Call AggiornaTabella()
        b_eventoff = False
    End Sub
    ''' <summary>
    ''' Assigns each global entry for layers 0 to gs_nrostr - 1 into the matching backup slot; with
    ''' gs_nrostr at 0 the loop does nothing.
    ''' </summary>
    Private Sub backup_crea()
        'copio i valori correnti
        With Me
            Dim i As Integer
            For i = 0 To gs_nrostr - 1
                .bk_cpt_dr(i) = gs_cpt_dr(i)
                .bk_cpt_fi(i) = gs_cpt_fi(i)
                .bk_cpt_e(i) = gs_cpt_e(i)
                .bk_cpt_su(i) = gs_cpt_su(i)
                .bk_cpt_m(i) = gs_cpt_m(i)
                .bk_cpt_g(i) = gs_cpt_g(i)
                .bk_cpt_ocr(i) = gs_cpt_ocr(i)
                .bk_cpt_k0(i) = gs_cpt_k0(i)
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Reverse of backup_crea over the same range, so it restores exactly the layers snapshotted
    ''' only if gs_nrostr is unchanged since load.
    ''' </summary>
    Private Sub backup_ripristina()
        'ripristino i valori correnti
        With Me
            Dim i As Integer
            For i = 0 To gs_nrostr - 1 'ripristino le correlazioni strato per strato per Cancel
                gs_cpt_dr(i) = .bk_cpt_dr(i)
                gs_cpt_fi(i) = .bk_cpt_fi(i)
                gs_cpt_e(i) = .bk_cpt_e(i)
                gs_cpt_su(i) = .bk_cpt_su(i)
                gs_cpt_m(i) = .bk_cpt_m(i)
                gs_cpt_g(i) = .bk_cpt_g(i)
                gs_cpt_ocr(i) = .bk_cpt_ocr(i)
                gs_cpt_k0(i) = .bk_cpt_k0(i)
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Dropdown choices for the Dr column; like every list below, it ends with "Nessuno", and its
    ''' order must stay aligned with the combo list named in the comment inside.
    ''' </summary>
    Private Function ArrayCptDr() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboDr in GeoStrati/Module1.vb
        Dim v(5) As String
        v(0) = "Baldi"
        v(1) = "Jamiol"
        v(2) = "Harman"
        v(3) = "Schmer"
        v(4) = "Lancel"
        v(5) = "Nessuno"
        Return v
    End Function
    ''' <summary>
    ''' Eight choices for the Fi column, the longest of these lists.
    ''' </summary>
    Private Function ArrayCptFi() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboFi in GeoStrati/Module1.vb
        Dim v(7) As String
        v(0) = "Schmer"
        v(1) = "Kleven"
        v(2) = "RobCam"
        v(3) = "DurMit"
        v(4) = "Caquot"
        v(5) = "Koppey"
        v(6) = "DeBeer"
        v(7) = "Nessuno"
        Return v
    End Function
    Private Function ArrayCptE() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboE in GeoStrati/Module1.vb
        Dim v(4) As String
        v(0) = "Schmer"
        v(1) = "Jamiol"
        v(2) = "DeBeer"
        v(3) = "Bowles"
        v(4) = "Nessuno"
        Return v
    End Function
    Private Function ArrayCptG() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboG in GeoStrati/Module1.vb
        Dim v(2) As String
        v(0) = "ImaTom"
        v(1) = "MayRix"
        v(2) = "Nessuno"
        Return v
    End Function
    ''' <summary>
    ''' Choices for the Su column, shown in grid column 4 although the backup fields list Su before
    ''' M and G.
    ''' </summary>
    Private Function ArrayCptSu() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboSu in GeoStrati/Module1.vb
        Dim v(3) As String
        v(0) = "LevBal"
        v(1) = "RacAGI"
        v(2) = "LumEid"
        v(3) = "Nessuno"
        Return v
    End Function
    Private Function ArrayCptM() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboM in GeoStrati/Module1.vb
        Dim v(2) As String
        v(0) = "MitGar"
        v(1) = "LumChr"
        v(2) = "Nessuno"
        Return v
    End Function
    Private Function ArrayCptOCR() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboOCR in GeoStrati/Module1.vb
        Dim v(2) As String
        v(0) = "Sully"
        v(1) = "MayHol"
        v(2) = "Nessuno"
        Return v
    End Function
    ''' <summary>
    ''' The Ko column offers a single correlation besides "Nessuno".
    ''' </summary>
    Private Function ArrayCptKo() As String()
        'se modifico, ricordarsi di modificare gs_cpt_ComboKo in GeoStrati/Module1.vb
        Dim v(1) As String
        v(0) = "Kulmay"
        v(1) = "Nessuno"
        Return v
    End Function
    ''' <summary>
    ''' Rebuilds the column layout only when the grid's shape differs from gs_nrostr rows by 8
    ''' columns, then always rewrites row titles and every cell from the globals. Example: with
    ''' gs_nrostr = 3 on a grid of another size, GriImposta(3, 8, False) runs and rows are titled
    ''' "Strato 1" to "Strato 3"; a later call with still 3 layers skips straight to the value loop.
    ''' </summary>
    Private Sub AggiornaTabella()
        With Me
            If .gri_strat.GriNumRig <> gs_nrostr Or .gri_strat.GriNumCol <> 8 Then
                .gri_strat.GriTitoloRigAlt = 24
                .gri_strat.GriTitoloColLar = 50
                .gri_strat.GriImposta(gs_nrostr, 8, False) 'definisce un nob inizialmente privo di intestazioni solo se nrocamp diverso

                ' Column order is Dr, Fi, E, G, Su, M, Ko, OCR; the Select Case in
                ' gri_strat_ISGriTextChanging uses the same indices, so both must change together.
                .gri_strat.GriTitoloColonne.Item(0).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(0).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(0).Titolo = "Dr"
                .gri_strat.GriTitoloColonne.Item(0).Descrizione = cg_a & "Densità relativa" & cg_a
                .gri_strat.GriTitoloColonne.Item(0).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(0).TipoDatoElenco = ArrayCptDr()
                .gri_strat.GriTitoloColonne.Item(1).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(1).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(1).Titolo = "Fi"
                .gri_strat.GriTitoloColonne.Item(1).Descrizione = cg_a & "Angolo di attrito" & cg_a
                .gri_strat.GriTitoloColonne.Item(1).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(1).TipoDatoElenco = ArrayCptFi()
                .gri_strat.GriTitoloColonne.Item(2).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(2).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(2).Titolo = "E"
                .gri_strat.GriTitoloColonne.Item(2).Descrizione = cg_a & "Modulo di Joung" & cg_a
                .gri_strat.GriTitoloColonne.Item(2).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(2).TipoDatoElenco = ArrayCptE()
                .gri_strat.GriTitoloColonne.Item(3).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(3).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(3).Titolo = "G"
                .gri_strat.GriTitoloColonne.Item(3).Descrizione = cg_a & "Modulo di taglio" & cg_a
                .gri_strat.GriTitoloColonne.Item(3).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(3).TipoDatoElenco = ArrayCptG()
                .gri_strat.GriTitoloColonne.Item(4).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(4).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(4).Titolo = "Su"
                .gri_strat.GriTitoloColonne.Item(4).Descrizione = cg_a & "Resistenza non drenata" & cg_a
                .gri_strat.GriTitoloColonne.Item(4).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(4).TipoDatoElenco = ArrayCptSu()
                .gri_strat.GriTitoloColonne.Item(5).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(5).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(5).Titolo = "M"
                .gri_strat.GriTitoloColonne.Item(5).Descrizione = cg_a & "Modulo di deformazione edometrica" & cg_a
                .gri_strat.GriTitoloColonne.Item(5).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(5).TipoDatoElenco = ArrayCptM()
                .gri_strat.GriTitoloColonne.Item(6).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(6).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(6).Titolo = "Ko"
                .gri_strat.GriTitoloColonne.Item(6).Descrizione = cg_a & "Coefficiente di spinta a riposo" & cg_a
                .gri_strat.GriTitoloColonne.Item(6).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(6).TipoDatoElenco = ArrayCptKo()
                .gri_strat.GriTitoloColonne.Item(7).Larghezza = 65
                .gri_strat.GriTitoloColonne.Item(7).ColSfondo = Color.Azure
                .gri_strat.GriTitoloColonne.Item(7).Titolo = "OCR"
                .gri_strat.GriTitoloColonne.Item(7).Descrizione = cg_a & "Grado di sovraconsolidazione" & cg_a
                .gri_strat.GriTitoloColonne.Item(7).TipoDato = CtrGriStringhe.TabTipoDato.StringheElenco
                .gri_strat.GriTitoloColonne.Item(7).TipoDatoElenco = ArrayCptOCR()
            End If

            ' Row i shows layer i; callers set b_eventoff before calling, so these writes are
            ' ignored by the edit handler if they raise its event.
            Dim i As Integer
            For i = 0 To gs_nrostr - 1
                .gri_strat.GriTitoloRighe.Item(i).ColSfondo = Color.Azure
                .gri_strat.GriTitoloRighe.Item(i).Titolo = "Strato " & CStr(i + 1)
                .gri_strat.GriTitoloRighe.Item(i).Descrizione = "Strato " & CStr(i + 1)

                .gri_strat.GriValoreIndice(i, 0) = gs_cpt_dr(i)
                .gri_strat.GriValoreIndice(i, 1) = gs_cpt_fi(i)
                .gri_strat.GriValoreIndice(i, 2) = gs_cpt_e(i)
                .gri_strat.GriValoreIndice(i, 3) = gs_cpt_g(i)
                .gri_strat.GriValoreIndice(i, 4) = gs_cpt_su(i)
                .gri_strat.GriValoreIndice(i, 5) = gs_cpt_m(i)
                .gri_strat.GriValoreIndice(i, 6) = gs_cpt_k0(i)
                .gri_strat.GriValoreIndice(i, 7) = gs_cpt_ocr(i)
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Stores the newly chosen list text for the edited layer in the global that matches the column
    ''' and accepts the edit; a column outside 0 to 7 is refused, though the grid is still refilled
    ''' afterwards.
    ''' </summary>
    Private Sub gri_strat_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_strat.ISGriTextChanging
        ' b_eventoff is True only while the code itself fills the grid, so leaving here keeps
        ' those writes from being stored as user edits.
        If b_eventoff = True Then Exit Sub
        Select Case e.ICol
            Case 0 'dr
                gs_cpt_dr(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 1 'fi
                gs_cpt_fi(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 2 'e
                gs_cpt_e(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 3 'g
                gs_cpt_g(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 4 'su
                gs_cpt_su(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 5 'm
                gs_cpt_m(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 6 'k0
                gs_cpt_k0(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case 7 'ocr
                gs_cpt_ocr(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
            Case Else
                e.ConsentiModifica = False
        End Select
        ' The grid is refilled from the globals after every user edit, with b_eventoff set so the
        ' refill's own writes are not taken as further edits.
        b_eventoff = True
        AggiornaTabella()
        b_eventoff = False
    End Sub

    ''' <summary>
    ''' Shows Risultati_utente_media modally; this form stays open and the globals stay as edited.
    ''' </summary>
    Private Sub MediaStrato_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MediaStrato.Click
        Dim ff As New Risultati_utente_media()
        ff.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only shows Risultati_utente modally and leaves this form open; the choices are already in
    ''' the globals because each edit writes them at once.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Conferma.Click
        Dim ff As New Risultati_utente()
        ff.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closes without restoring the backup, so every edit made so far is kept.
    ''' </summary>
    Private Sub Chiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chiudi.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The restore must come before Close so the globals return to their state at load time.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Annulla.Click
        backup_ripristina()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Font scaling runs after InitializeComponent so that the designer-created controls already
    ''' exist; 96 is passed as the reference value.
    ''' </summary>
    Public Sub New()

        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()
        WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Opens the manual at a fixed reference; any exception is caught and shown as a warning
    ''' pointing the user to the PDF button, and is not rethrown.
    ''' </summary>
    Private Sub bt_maunale1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_maunale1.Click
        Try
            MideVan03.Module1.ApriManuale("", "[Rif.4]", "75")
        Catch ex As Exception
            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
