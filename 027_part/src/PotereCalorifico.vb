Imports MideVan
Imports MideVan.CtrGriStringhe
Imports MideVan.UMis

''' <summary>
''' Lets the user view and edit a single flat list of materials, split across nine grids by the
''' category number in mt1_PunCat (0 to 8), and pick one entry into com_cnome/com_cpoter at index
''' com_cselez. Load snapshots that list, reads it from the file named by NomeFileCombustibili (or
''' builds the defaults and writes them), configures the grids and fills them. Row k of a category's
''' grid always stands for the k-th entry of that category in list order, and CercaIndiceMateriale
''' turns one into the other. Cell edits, add and delete buttons keep both sides in step. Cancel
''' restores the snapshot, while OK keeps the edited arrays.
''' </summary>
Public Class PotereCalorifico
    ''' <summary>
    ''' Set to True only for the length of Load, so the cell-edit handlers return at once, without
    ''' touching their event arguments, while the grids are being filled from code.
    ''' </summary>
    Dim b_eventoff As Boolean '= true non eseguono gli eventi
    ''' <summary>
    ''' Declared with upper bound com_cselez, so the slot com_cselez that the form reads and writes
    ''' always exists; the lower slots stay unused.
    ''' </summary>
    Private bk_cnome(com_cselez) As String ' backup nome selezionato
    ''' <summary>
    ''' Same sizing rule as bk_cnome: only index com_cselez is written and read back.
    ''' </summary>
    Private bk_cpoter(com_cselez) As Double ' backup potere calorifico selezionato
    ''' <summary>
    ''' Entry count captured by backup_crea; backup_ripristina puts it back into mt1_nromat, so
    ''' edits, additions and deletions made in the dialog are all undone together.
    ''' </summary>
    Dim bk_mt1_nromat As Integer
    ''' <summary>
    ''' Upper bound 1000 gives slots 0 to 1000; only the first bk_mt1_nromat are filled, matching
    ''' the 1000-entry limit checked by every add button.
    ''' </summary>
    Dim bk_mt1_desmat(1000) As String
    ''' <summary>
    ''' Parallel to bk_mt1_desmat: the same index holds the numeric value of the same entry.
    ''' </summary>
    Dim bk_mt1_potmat(1000) As Double
    ''' <summary>
    ''' Parallel to bk_mt1_desmat: the same index holds the entry's category number, which decides
    ''' its grid when the list is restored and redisplayed.
    ''' </summary>
    Dim bk_mt1_PunCat(1000) As Integer

    ''' <summary>
    ''' The order matters: snapshot first, then load or create the data, then configure the grid
    ''' columns, and only after that add rows, all with b_eventoff raised so filling cells from code
    ''' is not treated as user edits.
    ''' </summary>
    Private Sub PotereCalorifico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim f_file As String


        ' Must be raised before any grid receives values, otherwise the TextChanging handlers
        ' would run CercaIndiceMateriale and write back into the arrays while they are being
        ' displayed.
        b_eventoff = True

        ' The snapshot is taken before the file is read, so Cancel returns the arrays to the
        ' values they had when the dialog opened, not to the file contents.
        backup_crea()

        ' The same file name is used again by b_custom_Click when saving.
        f_file = NomeFileCombustibili()
        ' With no file present, the defaults are both loaded and written, so the next opening of
        ' the dialog takes the read branch.
        If System.IO.File.Exists(f_file) Then
            FileApriCombustibili(f_file)
        Else
            MaterialiDiDefault()
            FileSalvaCombustibili(f_file)
        End If
        ' Each of the nine c_ten panels gets PanChiudi before any grid is prepared.
        c_ten1.PanChiudi()
        c_ten2.PanChiudi()
        c_ten3.PanChiudi()
        c_ten4.PanChiudi()
        c_ten5.PanChiudi()
        c_ten6.PanChiudi()
        c_ten7.PanChiudi()
        c_ten8.PanChiudi()
        c_ten9.PanChiudi()
        'imposta colonna
        PreparaTabellaMobilio()
        PreparaTabellaMatCostruzione()
        PreparaTabellaMatPlastici()
        PreparaTabellaMatCartacei()
        PreparaTabellaMatTessili()
        PreparaTabellaMatCombustibili()
        PreparaTabellaAlimentari()
        PreparaTabellaLiquidi()
        PreparaTabellaVarie()
        ' Fills all nine grids in one pass over the flat list.
        RiempiTabelle()

        ' From here on, cell edits made by the user are checked and written through to the arrays.
        b_eventoff = False
    End Sub
    ''' <summary>
    ''' Copies the first mt1_nromat entries of the three parallel arrays, plus the selected name and
    ''' value at com_cselez, into the bk_ fields; slots beyond the count are not copied.
    ''' </summary>
    Private Sub backup_crea()
        Dim i As Integer

        bk_mt1_nromat = mt1_nromat
        ' When mt1_nromat is 0 the loop body does not run and only the count and the selection are
        ' saved.
        For i = 0 To bk_mt1_nromat - 1
            bk_mt1_desmat(i) = mt1_desmat(i)
            bk_mt1_potmat(i) = mt1_potmat(i)
            bk_mt1_PunCat(i) = mt1_PunCat(i)
        Next i
        ' Keeps the selection as it was on entry, so a row clicked during the dialog can be undone
        ' by Cancel.
        bk_cnome(com_cselez) = com_cnome(com_cselez)
        bk_cpoter(com_cselez) = com_cpoter(com_cselez)
    End Sub
    ''' <summary>
    ''' Mirror of backup_crea: count first, then the entries below it, then the selection at
    ''' com_cselez; it only touches memory, so anything already written to the file by
    ''' b_custom_Click stays as written.
    ''' </summary>
    Private Sub backup_ripristina()
        Dim i As Integer

        ' The count is restored before the loop because the loop bound reads mt1_nromat; entries
        ' above the restored count keep whatever the dialog left there, but fall outside the list.
        mt1_nromat = bk_mt1_nromat
        For i = 0 To mt1_nromat - 1
            mt1_desmat(i) = bk_mt1_desmat(i)
            mt1_potmat(i) = bk_mt1_potmat(i)
            mt1_PunCat(i) = bk_mt1_PunCat(i)
        Next i
        ' Undoes any selection made through the grid SelectedIndexChanged handlers.
        com_cnome(com_cselez) = bk_cnome(com_cselez)
        com_cpoter(com_cselez) = bk_cpoter(com_cselez)
    End Sub
    ' cerca l'indice dell'indincat-esimo materiale con categoria = pcat
    ' la funzione restituisce -1 in caso di fallimento
    Function CercaIndiceMateriale(pcat As Integer, indincat As Integer) As Integer
        ' Maps a grid row to its position in the flat list by counting only the entries whose
        ' category equals pcat.
        Dim i As Integer
        Dim indnew As Integer

        ' indnew counts matches from -1 upward, so the first match becomes 0. Example: mt1_PunCat
        ' = {0,2,0,2,2}, pcat = 2, indincat = 1: i = 1 gives indnew 0, i = 3 gives indnew 1, which
        ' matches, so 3 is returned.
        indnew = -1
        ' Returns -1 when the list is empty, when the category has too few entries, or when
        ' indincat is negative, because indnew is raised before it is compared and so never equals
        ' -1.
        For i = 0 To mt1_nromat - 1
            If (mt1_PunCat(i) = pcat) Then
                indnew = indnew + 1
                If (indnew = indincat) Then
                    Return i
                End If
            End If
        Next i
        Return -1
    End Function
    'riempie le tabelle
    Public Sub RiempiTabelle()
        ' Appends rows only and clears nothing, so each grid must be empty (freshly prepared)
        ' before this runs or rows would be duplicated.
        Dim i As Integer

        ' List order decides row order in every grid, which is the same order CercaIndiceMateriale
        ' counts in; an entry whose category lies outside 0 to 8 gets no row in any grid.
        For i = 0 To mt1_nromat - 1
            ' Category 0 goes to gri_mobilio. Each new row is the last one, so GriNumRig - 1 is
            ' its index and GriNumRig itself gives a 1-based row title.
            If (mt1_PunCat(i) = 0) Then
                gri_mobilio.GriAggRig(1)
                ' Opaque colour with red 150, green 255 and blue 255, the same value used for the
                ' column headers.
                gri_mobilio.GriTitoloRighe(gri_mobilio.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_mobilio.GriTitoloRighe(gri_mobilio.GriNumRig - 1).Titolo = gri_mobilio.GriNumRig
                ' Column 0 holds the entry's text and column 1 its number, matching the column
                ' types set in the Prepara routines.
                gri_mobilio.GriValoreStringa(gri_mobilio.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_mobilio.GriValoreNumero(gri_mobilio.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 1 goes to gri_costruzione, with the same row-building steps as category 0.
            If (mt1_PunCat(i) = 1) Then
                gri_costruzione.GriAggRig(1)
                gri_costruzione.GriTitoloRighe(gri_costruzione.GriNumRig - 1).Titolo = gri_costruzione.GriNumRig
                gri_costruzione.GriTitoloRighe(gri_costruzione.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_costruzione.GriValoreStringa(gri_costruzione.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_costruzione.GriValoreNumero(gri_costruzione.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 2 goes to gri_plastica.
            If (mt1_PunCat(i) = 2) Then
                gri_plastica.GriAggRig(1)
                gri_plastica.GriTitoloRighe(gri_plastica.GriNumRig - 1).Titolo = gri_plastica.GriNumRig
                gri_plastica.GriTitoloRighe(gri_plastica.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_plastica.GriValoreStringa(gri_plastica.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_plastica.GriValoreNumero(gri_plastica.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 3 goes to gri_carta.
            If (mt1_PunCat(i) = 3) Then
                gri_carta.GriAggRig(1)
                gri_carta.GriTitoloRighe(gri_carta.GriNumRig - 1).Titolo = gri_carta.GriNumRig
                gri_carta.GriTitoloRighe(gri_carta.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_carta.GriValoreStringa(gri_carta.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_carta.GriValoreNumero(gri_carta.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 4 goes to gri_tessuto.
            If (mt1_PunCat(i) = 4) Then
                gri_tessuto.GriAggRig(1)
                gri_tessuto.GriTitoloRighe(gri_tessuto.GriNumRig - 1).Titolo = gri_tessuto.GriNumRig
                gri_tessuto.GriTitoloRighe(gri_tessuto.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_tessuto.GriValoreStringa(gri_tessuto.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_tessuto.GriValoreNumero(gri_tessuto.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 5 goes to gri_combustibile.
            If (mt1_PunCat(i) = 5) Then
                gri_combustibile.GriAggRig(1)
                gri_combustibile.GriTitoloRighe(gri_combustibile.GriNumRig - 1).Titolo = gri_combustibile.GriNumRig
                gri_combustibile.GriTitoloRighe(gri_combustibile.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_combustibile.GriValoreStringa(gri_combustibile.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_combustibile.GriValoreNumero(gri_combustibile.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 6 goes to gri_alimentari.
            If (mt1_PunCat(i) = 6) Then
                gri_alimentari.GriAggRig(1)
                gri_alimentari.GriTitoloRighe(gri_alimentari.GriNumRig - 1).Titolo = gri_alimentari.GriNumRig
                gri_alimentari.GriTitoloRighe(gri_alimentari.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_alimentari.GriValoreStringa(gri_alimentari.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_alimentari.GriValoreNumero(gri_alimentari.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 7 goes to gri_liquidi.
            If (mt1_PunCat(i) = 7) Then
                gri_liquidi.GriAggRig(1)
                gri_liquidi.GriTitoloRighe(gri_liquidi.GriNumRig - 1).Titolo = gri_liquidi.GriNumRig
                gri_liquidi.GriTitoloRighe(gri_liquidi.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_liquidi.GriValoreStringa(gri_liquidi.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_liquidi.GriValoreNumero(gri_liquidi.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
            ' Category 8 goes to gri_varie; the checks are separate Ifs, but an entry has only one
            ' category, so it lands in at most one grid.
            If (mt1_PunCat(i) = 8) Then
                gri_varie.GriAggRig(1)
                gri_varie.GriTitoloRighe(gri_varie.GriNumRig - 1).Titolo = gri_varie.GriNumRig
                gri_varie.GriTitoloRighe(gri_varie.GriNumRig - 1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
                gri_varie.GriValoreStringa(gri_varie.GriNumRig - 1, 0) = mt1_desmat(i)
                gri_varie.GriValoreNumero(gri_varie.GriNumRig - 1, 1) = mt1_potmat(i)
            End If
        Next i
    End Sub

    'prepara tabella potere calorifico per il mobilio
    Private Sub PreparaTabellaMobilio()
        ' Row-title height 24 and title-column width 50 are set before GriImposta, which is called
        ' with 0 rows; the 2 matches the two columns configured below, indexes 0 and 1.
        gri_mobilio.GriTitoloRigAlt = 24
        gri_mobilio.GriTitoloColLar = 50
        gri_mobilio.GriImposta(0, 2, False)
        'descrizione materiale
        gri_mobilio.GriTitoloColonne(0).Larghezza = 180
        gri_mobilio.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_mobilio.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_mobilio.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_mobilio.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_mobilio.GriTitoloColonne(1).Larghezza = 60
        gri_mobilio.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_mobilio.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_mobilio.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_mobilio.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_mobilio.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_mobilio.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_mobilio.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per il tipo materiali da costruzione
    Private Sub PreparaTabellaMatCostruzione()
        ' Same layout as the category 0 grid, applied to the category 1 grid; every Prepara
        ' routine sets identical sizes and columns so the shared handler logic works for each
        ' grid.
        gri_costruzione.GriTitoloRigAlt = 24
        gri_costruzione.GriTitoloColLar = 50
        gri_costruzione.GriImposta(0, 2, False)
        'descrizione materiale
        gri_costruzione.GriTitoloColonne(0).Larghezza = 180
        gri_costruzione.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_costruzione.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_costruzione.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_costruzione.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_costruzione.GriTitoloColonne(1).Larghezza = 60
        gri_costruzione.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_costruzione.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_costruzione.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_costruzione.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_costruzione.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_costruzione.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_costruzione.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per il tipo materiali plastici
    Private Sub PreparaTabellaMatPlastici()
        ' Same two-column layout for the category 2 grid.
        gri_plastica.GriTitoloRigAlt = 24
        gri_plastica.GriTitoloColLar = 50
        gri_plastica.GriImposta(0, 2, False)
        'descrizione materiale
        gri_plastica.GriTitoloColonne(0).Larghezza = 180
        gri_plastica.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_plastica.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_plastica.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_plastica.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_plastica.GriTitoloColonne(1).Larghezza = 60
        gri_plastica.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_plastica.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_plastica.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_plastica.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_plastica.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_plastica.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_plastica.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per il tipo materiali cartacei
    Private Sub PreparaTabellaMatCartacei()
        ' Same two-column layout for the category 3 grid.
        gri_carta.GriTitoloRigAlt = 24
        gri_carta.GriTitoloColLar = 50
        gri_carta.GriImposta(0, 2, False)
        'descrizione materiale
        gri_carta.GriTitoloColonne(0).Larghezza = 180
        gri_carta.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_carta.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_carta.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_carta.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_carta.GriTitoloColonne(1).Larghezza = 60
        gri_carta.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_carta.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_carta.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_carta.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_carta.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_carta.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_carta.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per il tipo materiali tessuti
    Private Sub PreparaTabellaMatTessili()
        ' Same two-column layout for the category 4 grid.
        gri_tessuto.GriTitoloRigAlt = 24
        gri_tessuto.GriTitoloColLar = 50
        gri_tessuto.GriImposta(0, 2, False)
        'descrizione materiale
        gri_tessuto.GriTitoloColonne(0).Larghezza = 180
        gri_tessuto.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_tessuto.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_tessuto.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_tessuto.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_tessuto.GriTitoloColonne(1).Larghezza = 60
        gri_tessuto.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_tessuto.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_tessuto.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_tessuto.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_tessuto.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_tessuto.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_tessuto.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per gli alimentari
    Private Sub PreparaTabellaAlimentari()
        ' Same two-column layout for the category 6 grid; these routines are also rerun by
        ' b_reset_Click before RiempiTabelle.
        gri_alimentari.GriTitoloRigAlt = 24
        gri_alimentari.GriTitoloColLar = 50
        gri_alimentari.GriImposta(0, 2, False)
        'descrizione materiale
        gri_alimentari.GriTitoloColonne(0).Larghezza = 180
        gri_alimentari.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_alimentari.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_alimentari.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_alimentari.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_alimentari.GriTitoloColonne(1).Larghezza = 60
        gri_alimentari.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_alimentari.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_alimentari.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_alimentari.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_alimentari.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_alimentari.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_alimentari.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per il tipo materiali da combustibile
    Private Sub PreparaTabellaMatCombustibili()
        ' Same two-column layout for the category 5 grid.
        gri_combustibile.GriTitoloRigAlt = 24
        gri_combustibile.GriTitoloColLar = 50
        gri_combustibile.GriImposta(0, 2, False)
        'descrizione materiale
        gri_combustibile.GriTitoloColonne(0).Larghezza = 180
        gri_combustibile.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_combustibile.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_combustibile.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_combustibile.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_combustibile.GriTitoloColonne(1).Larghezza = 60
        gri_combustibile.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_combustibile.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_combustibile.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_combustibile.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_combustibile.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_combustibile.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_combustibile.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per i liquidi
    Private Sub PreparaTabellaLiquidi()
        ' Same two-column layout for the category 7 grid.
        gri_liquidi.GriTitoloRigAlt = 24
        gri_liquidi.GriTitoloColLar = 50
        gri_liquidi.GriImposta(0, 2, False)
        'descrizione materiale
        gri_liquidi.GriTitoloColonne(0).Larghezza = 180
        gri_liquidi.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_liquidi.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_liquidi.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_liquidi.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_liquidi.GriTitoloColonne(1).Larghezza = 60
        gri_liquidi.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_liquidi.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_liquidi.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_liquidi.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_liquidi.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_liquidi.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_liquidi.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
    'prepara tabella potere calorifico per i materiali vari
    Private Sub PreparaTabellaVarie()
        ' Same two-column layout for the category 8 grid.
        gri_varie.GriTitoloRigAlt = 24
        gri_varie.GriTitoloColLar = 50
        gri_varie.GriImposta(0, 2, False)
        'descrizione materiale
        gri_varie.GriTitoloColonne(0).Larghezza = 180
        gri_varie.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_varie.GriTitoloColonne(0).Titolo = "Descrizione"
        gri_varie.GriTitoloColonne(0).Descrizione = "|Descrizione materiale|"
        gri_varie.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
        'potere calorifico
        gri_varie.GriTitoloColonne(1).Larghezza = 60
        gri_varie.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 150, 255, 255)
        gri_varie.GriTitoloColonne(1).Titolo = "Pot. Cal."
        gri_varie.GriTitoloColonne(1).Descrizione = "|Potere Calorifico|"
        gri_varie.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
        gri_varie.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Nessuna
        gri_varie.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = OpzTestoNumero.MetodoArrotondamento.Simmetrico
        gri_varie.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 2
    End Sub
 
    ''' <summary>
    ''' Designer controls must exist before c_col and c_pan_col are touched, so InitializeComponent
    ''' runs first.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        c_col.Location = New Drawing.Point(0, 0)
        ' c_col sits at the top-left corner of its container and takes the width of c_pan_col at
        ' construction time.
        c_col.Width = c_pan_col.Width
        ' Anchoring to left, top and right makes c_col stretch horizontally when its container is
        ' resized, keeping the width set above in step.
        c_col.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        ' Font scaling runs after the layout settings, with 96 as the reference value passed to
        ' WGui.ScalaFontDpi.
        WGui.ScalaFontDpi(Me, 96)
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_alimentari_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_alimentari.ISGriSelectedIndexChanged
        ' IRig of -1 means no row, and the selection is then left unchanged; otherwise name and
        ' value are read from the grid cells, not the arrays, and written to slot com_cselez,
        ' which Cancel restores from the backup.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_alimentari.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_alimentari.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_alimentari_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_alimentari.ISGriTextChanging
        Dim i As Integer

        ' During Load this exits without setting ConsentiModifica, so programmatic fills are
        ' neither checked nor written back.
        If b_eventoff Then Exit Sub
        ' Only columns 0 and 1 can be edited; any other column index is refused in Case Else.
        Select Case e.ICol
            Case 0
                ' An empty description is refused; a non-empty one is accepted only when the grid
                ' row maps to an entry of category 6.
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    ' e.IRig is the row inside this grid, so it has to be translated to the
                    ' flat-list index before writing mt1_desmat.
                    i = CercaIndiceMateriale(6, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        ' No matching entry means grid and list are out of step for this row, so
                        ' the edit is refused rather than written to a wrong index.
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Negative values are refused; zero is allowed, which is also the value given to
                ' newly added rows.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(6, e.IRig)
                    If (i <> -1) Then
                        ' The array is updated while the edit is in progress and the grid is told
                        ' to accept it, so both hold the same value afterwards.
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_carta_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_carta.ISGriSelectedIndexChanged
        ' Category 3 grid: copies the clicked row's description and value into the com_cselez
        ' slot; no row (-1) leaves the slot alone.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_carta.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_carta.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_carta_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_carta.ISGriTextChanging
        Dim i As Integer

        ' Ignored while Load is filling the grids.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 3 description edits: non-empty text is written to the matching
                ' flat-list entry, and anything else is refused.
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(3, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 3 value edits: only values of 0 or more whose row maps to a list entry
                ' are accepted and stored.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(3, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
  
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_combustibile_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_combustibile.ISGriSelectedIndexChanged
        ' Category 5 grid selection, feeding com_cnome and com_cpoter at com_cselez from the grid
        ' cells.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_combustibile.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_combustibile.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_combustibile_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_combustibile.ISGriTextChanging
        Dim i As Integer

        ' Skipped during Load, as in the other grids.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 5 description edit: refused when empty or when CercaIndiceMateriale
                ' finds no entry for the row.
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(5, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 5 value edit: same non-negative rule and row mapping as the other
                ' grids.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(5, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_costruzione_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_costruzione.ISGriSelectedIndexChanged
        ' Category 1 grid selection; the values come straight from the grid cells, which the edit
        ' handlers keep equal to the arrays.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_costruzione.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_costruzione.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_costruzione_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_costruzione.ISGriTextChanging
        Dim i As Integer

        ' Skipped during Load.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 1 description edit, written through to mt1_desmat at the mapped index.
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(1, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 1 value edit, written through to mt1_potmat at the mapped index when 0
                ' or more.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(1, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_liquidi_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_liquidi.ISGriSelectedIndexChanged
        ' Category 7 grid selection into the com_cselez slot.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_liquidi.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_liquidi.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_liquidi_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_liquidi.ISGriTextChanging
        Dim i As Integer

        ' Skipped during Load.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 7 description edit; the grid keeps the old text whenever
                ' ConsentiModifica is False.
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(7, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 7 value edit; negative input is refused before any lookup is made.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(7, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_mobilio_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_mobilio.ISGriSelectedIndexChanged
        ' Category 0 grid selection into the com_cselez slot.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_mobilio.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_mobilio.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_mobilio_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_mobilio.ISGriTextChanging
        Dim i As Integer

        ' Skipped during Load.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 0 description edit, mapped through CercaIndiceMateriale(0, row).
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(0, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 0 value edit, mapped the same way and stored only when 0 or more.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(0, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_plastica_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_plastica.ISGriSelectedIndexChanged
        ' Category 2 grid selection into the com_cselez slot.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_plastica.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_plastica.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_plastica_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_plastica.ISGriTextChanging
        Dim i As Integer

        ' Skipped during Load.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 2 description edit, mapped through CercaIndiceMateriale(2, row).
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(2, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 2 value edit; the lookup is repeated per column because each branch
                ' needs its own index.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(2, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_tessuto_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_tessuto.ISGriSelectedIndexChanged
        ' Category 4 grid selection into the com_cselez slot.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_tessuto.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_tessuto.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_tessuto_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_tessuto.ISGriTextChanging
        Dim i As Integer

        ' Skipped during Load.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 4 description edit, mapped through CercaIndiceMateriale(4, row).
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(4, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 4 value edit, stored in mt1_potmat when accepted.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(4, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'esegue le operazioni di aggiornamento della variabile utilizzata per interscambiare le schermate
    Private Sub gri_varie_ISGriSelectedIndexChanged(sender As Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_varie.ISGriSelectedIndexChanged
        ' Category 8 grid selection into the com_cselez slot.
        If (e.IRig <> -1) Then
            com_cnome(com_cselez) = gri_varie.GriValoreStringa(e.IRig, 0)
            com_cpoter(com_cselez) = gri_varie.GriValoreNumero(e.IRig, 1)
        End If
    End Sub
    'esegue le operazioni di aggiornamento della cella inserita nella tabella
    Private Sub gri_varie_ISGriTextChanging(sender As Object, e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_varie.ISGriTextChanging
        Dim i As Integer

        ' Skipped during Load.
        If b_eventoff Then Exit Sub
        Select Case e.ICol
            Case 0
                ' Category 8 description edit, mapped through CercaIndiceMateriale(8, row).
                If e.ValoreStringaNuovo.Length > 0.0 Then
                    i = CercaIndiceMateriale(8, e.IRig)
                    If (i <> -1) Then
                        mt1_desmat(i) = e.ValoreStringaNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 1
                ' Category 8 value edit, stored in mt1_potmat when accepted.
                If e.ValoreNumeroNuovo >= 0.0 Then
                    i = CercaIndiceMateriale(8, e.IRig)
                    If (i <> -1) Then
                        mt1_potmat(i) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub
    'aggiunge un materiale
    ' ind = indice corrispondente a quello che era prima dell'aggiunta; cat = categoria
    Public Sub AggiungiMateriale(ind As Integer, cat As Integer)
        ' Inserts a new entry at flat index ind by shifting every later entry up one slot; the
        ' caller must refresh any grid itself, since no grid is touched here.
        Dim i As Integer

        ' The count is raised first so the loop below starts at the new last slot.
        mt1_nromat = mt1_nromat + 1
        ' Copies run from the top down so no entry is overwritten before it has moved. Example:
        ' count 3 and ind 1 give count 4, then slot 3 takes slot 2 and slot 2 takes slot 1,
        ' freeing slot 1.
        For i = mt1_nromat - 1 To ind + 1 Step -1
            mt1_desmat(i) = mt1_desmat(i - 1)
            mt1_potmat(i) = mt1_potmat(i - 1)
            mt1_PunCat(i) = mt1_PunCat(i - 1)
        Next i
        ' The default text includes the flat index, for example ind 1 gives "Materiale 1"; the
        ' value starts at 0.0 and the category is the one passed in.
        mt1_desmat(ind) = "Materiale " & ind
        mt1_potmat(ind) = 0.0
        mt1_PunCat(ind) = cat
    End Sub
    'elimina un materiale
    ' ind = indice corrispondente a quello da eliminare
    Public Sub EliminaMateriale(ind As Integer)
        ' Removes the entry at flat index ind by shifting every later entry down one slot, keeping
        ' the relative order that CercaIndiceMateriale depends on.
        Dim i As Integer

        ' Lowering the count first makes the loop stop one short of the old end. Example: count 4
        ' and ind 1 give count 3, then slot 1 takes slot 2 and slot 2 takes slot 3; for the last
        ' index the loop does not run.
        mt1_nromat = mt1_nromat - 1
        For i = ind To mt1_nromat - 1
            mt1_desmat(i) = mt1_desmat(i + 1)
            mt1_potmat(i) = mt1_potmat(i + 1)
            mt1_PunCat(i) = mt1_PunCat(i + 1)
        Next i
    End Sub
    'aggiunge una riga del mobilio
    Private Sub bt_agg_mobilio_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_mobilio.Click
        ' Add buttons refuse at 1000 entries and warn before any array or grid is changed.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The new entry goes at the end of the flat list and its row at the end of the grid, so it
        ' is the last of its category on both sides and the row-to-entry mapping stays valid.
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 0
        mt1_desmat(mt1_nromat - 1) = "Materiale"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' The row is appended after the arrays are updated, and then filled from them, so grid and
        ' list carry the same text and value.
        gri_mobilio.GriAggRig(1)
        ' Activates the new row so the user can edit it straight away.
        gri_mobilio.GriAttivaRiga(gri_mobilio.GriNumRig - 1)
        ' The title is the new row count, which is the 1-based number of the appended row.
        gri_mobilio.GriTitoloRighe(gri_mobilio.GriNumRig - 1).Titolo = gri_mobilio.GriNumRig
        gri_mobilio.GriValoreStringa(gri_mobilio.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_mobilio.GriValoreNumero(gri_mobilio.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        ' Forces a repaint so the new row shows at once.
        gri_mobilio.Invalidate()
    End Sub
    'elimina una riga del mobilio
    Private Sub bt_elim_mobilio_Click(sender As System.Object, e As System.EventArgs) Handles bt_elim_mobilio.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' With a selection, only the row at indr1 is removed; GriSelRighe's result decides whether
        ' a selection exists.
        If gri_mobilio.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            ' The list entry is removed before the grid row, and only when the mapping succeeds,
            ' so a failed lookup changes neither side.
            indint = CercaIndiceMateriale(0, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                ' The row index used here is the same one that was mapped, so the grid and the
                ' list drop the same item.
                gri_mobilio.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' With no selection the last row goes; on an empty grid GriNumRig - 1 is -1, the
            ' lookup returns -1 and nothing is deleted.
            indint = CercaIndiceMateriale(0, gri_mobilio.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_mobilio.GriEliRig(gri_mobilio.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga da costruzione
    Private Sub bt_agg_costru_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_costru.Click
        ' Category 1 add: same 1000-entry limit as every add button.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Appends a category 1 entry, text "Materiale" and value 0.0, at the end of the list.
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 1
        mt1_desmat(mt1_nromat - 1) = "Materiale"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Appends, activates, numbers and fills the matching row in the category 1 grid, then
        ' repaints.
        gri_costruzione.GriAggRig(1)
        gri_costruzione.GriAttivaRiga(gri_costruzione.GriNumRig - 1)
        gri_costruzione.GriTitoloRighe(gri_costruzione.GriNumRig - 1).Titolo = gri_costruzione.GriNumRig
        gri_costruzione.GriValoreStringa(gri_costruzione.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_costruzione.GriValoreNumero(gri_costruzione.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_costruzione.Invalidate()
    End Sub
    'elimina una riga da costruzione
    Private Sub bt_eli_costru_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_costru.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 1 delete: the selected row at indr1, or the last row when nothing is selected.
        If gri_costruzione.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(1, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_costruzione.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' On an empty category 1 grid the lookup returns -1 and both sides stay unchanged.
            indint = CercaIndiceMateriale(1, gri_costruzione.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_costruzione.GriEliRig(gri_costruzione.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga da plastica
    Private Sub bt_agg_plast_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_plast.Click
        ' Category 2 add, refused at 1000 entries.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' New category 2 entry at the end of the list, text "Materiale" and value 0.0.
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 2
        mt1_desmat(mt1_nromat - 1) = "Materiale"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Matching row appended to the category 2 grid and filled from the new entry.
        gri_plastica.GriAggRig(1)
        gri_plastica.GriAttivaRiga(gri_plastica.GriNumRig - 1)
        gri_plastica.GriTitoloRighe(gri_plastica.GriNumRig - 1).Titolo = gri_plastica.GriNumRig
        gri_plastica.GriValoreStringa(gri_plastica.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_plastica.GriValoreNumero(gri_plastica.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_plastica.Invalidate()
    End Sub
    'elimina una riga da plastica
    Private Sub bt_eli_plast_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_plast.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 2 delete of the selected row at indr1, mapped to its flat index first.
        If gri_plastica.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(2, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_plastica.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' Fallback to the last category 2 row; nothing happens if the grid is empty.
            indint = CercaIndiceMateriale(2, gri_plastica.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_plastica.GriEliRig(gri_plastica.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga carta
    Private Sub bt_agg_carta_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_carta.Click
        ' Category 3 add, refused at 1000 entries.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' New category 3 entry at the end of the list.
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 3
        mt1_desmat(mt1_nromat - 1) = "Materiale"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Matching row appended to the category 3 grid.
        gri_carta.GriAggRig(1)
        gri_carta.GriAttivaRiga(gri_carta.GriNumRig - 1)
        gri_carta.GriTitoloRighe(gri_carta.GriNumRig - 1).Titolo = gri_carta.GriNumRig
        gri_carta.GriValoreStringa(gri_carta.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_carta.GriValoreNumero(gri_carta.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_carta.Invalidate()
    End Sub
    'elimina una riga carta
    Private Sub bt_eli_carta_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_carta.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 3 delete of the selected row at indr1.
        If gri_carta.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(3, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_carta.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' Fallback to the last category 3 row.
            indint = CercaIndiceMateriale(3, gri_carta.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_carta.GriEliRig(gri_carta.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga tessuto
    Private Sub bt_agg_tessi_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_tessi.Click
        ' Category 4 add, refused at 1000 entries.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' New category 4 entry with text "Tessile" rather than "Materiale".
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 4
        mt1_desmat(mt1_nromat - 1) = "Tessile"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Matching row appended to the category 4 grid.
        gri_tessuto.GriAggRig(1)
        gri_tessuto.GriAttivaRiga(gri_tessuto.GriNumRig - 1)
        gri_tessuto.GriTitoloRighe(gri_tessuto.GriNumRig - 1).Titolo = gri_tessuto.GriNumRig
        gri_tessuto.GriValoreStringa(gri_tessuto.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_tessuto.GriValoreNumero(gri_tessuto.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_tessuto.Invalidate()
    End Sub
    'elimina una riga tessuto
    Private Sub bt_eli_tessi_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_tessi.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 4 delete of the selected row at indr1.
        If gri_tessuto.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(4, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_tessuto.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' Fallback to the last category 4 row.
            indint = CercaIndiceMateriale(4, gri_tessuto.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_tessuto.GriEliRig(gri_tessuto.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga combustibile
    Private Sub bt_agg_combu_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_combu.Click
        ' Category 5 add, refused at 1000 entries.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' New category 5 entry with text "Combustibile".
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 5
        mt1_desmat(mt1_nromat - 1) = "Combustibile"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Matching row appended to the category 5 grid.
        gri_combustibile.GriAggRig(1)
        gri_combustibile.GriAttivaRiga(gri_combustibile.GriNumRig - 1)
        gri_combustibile.GriTitoloRighe(gri_combustibile.GriNumRig - 1).Titolo = gri_combustibile.GriNumRig
        gri_combustibile.GriValoreStringa(gri_combustibile.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_combustibile.GriValoreNumero(gri_combustibile.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_combustibile.Invalidate()
    End Sub
    'elimina una riga combustibile
    Private Sub bt_eli_combu_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_combu.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 5 delete of the selected row at indr1.
        If gri_combustibile.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(5, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_combustibile.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' Fallback to the last category 5 row.
            indint = CercaIndiceMateriale(5, gri_combustibile.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_combustibile.GriEliRig(gri_combustibile.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga alimentari
    Private Sub bt_agg_aliment_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_aliment.Click
        ' Category 6 add, refused at 1000 entries.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' New category 6 entry with text "Alimentari".
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 6
        mt1_desmat(mt1_nromat - 1) = "Alimentari"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Matching row appended to the category 6 grid.
        gri_alimentari.GriAggRig(1)
        gri_alimentari.GriAttivaRiga(gri_alimentari.GriNumRig - 1)
        gri_alimentari.GriTitoloRighe(gri_alimentari.GriNumRig - 1).Titolo = gri_alimentari.GriNumRig
        gri_alimentari.GriValoreStringa(gri_alimentari.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_alimentari.GriValoreNumero(gri_alimentari.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_alimentari.Invalidate()
    End Sub
    'elimina una riga alimentari
    Private Sub bt_eli_aliment_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_aliment.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 6 delete of the selected row at indr1.
        If gri_alimentari.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(6, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_alimentari.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' Fallback to the last category 6 row.
            indint = CercaIndiceMateriale(6, gri_alimentari.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_alimentari.GriEliRig(gri_alimentari.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga liquidi
    Private Sub bt_agg_liqui_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_liqui.Click
        ' Category 7 add, refused at 1000 entries.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' New category 7 entry with text "Liquidi".
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 7
        mt1_desmat(mt1_nromat - 1) = "Liquidi"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Matching row appended to the category 7 grid.
        gri_liquidi.GriAggRig(1)
        gri_liquidi.GriAttivaRiga(gri_liquidi.GriNumRig - 1)
        gri_liquidi.GriTitoloRighe(gri_liquidi.GriNumRig - 1).Titolo = gri_liquidi.GriNumRig
        gri_liquidi.GriValoreStringa(gri_liquidi.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_liquidi.GriValoreNumero(gri_liquidi.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_liquidi.Invalidate()
    End Sub
    'elimina una riga liquidi
    Private Sub bt_eli_liqui_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_liqui.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 7 delete of the selected row at indr1.
        If gri_liquidi.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(7, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_liquidi.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' Fallback to the last category 7 row.
            indint = CercaIndiceMateriale(7, gri_liquidi.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_liquidi.GriEliRig(gri_liquidi.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub
    'aggiunge una riga varie
    Private Sub bt_agg_varie_Click(sender As System.Object, e As System.EventArgs) Handles bt_agg_varie.Click
        ' Category 8 add, refused at 1000 entries.
        If mt1_nromat = 1000 Then
            MessageBox.Show("Raggiunto il numero limite di materiali.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' New category 8 entry with text "Vari".
        mt1_nromat = mt1_nromat + 1
        mt1_PunCat(mt1_nromat - 1) = 8
        mt1_desmat(mt1_nromat - 1) = "Vari"
        mt1_potmat(mt1_nromat - 1) = 0.0
        ' Matching row appended to the category 8 grid.
        gri_varie.GriAggRig(1)
        gri_varie.GriAttivaRiga(gri_varie.GriNumRig - 1)
        gri_varie.GriTitoloRighe(gri_varie.GriNumRig - 1).Titolo = gri_varie.GriNumRig
        gri_varie.GriValoreStringa(gri_varie.GriNumRig - 1, 0) = mt1_desmat(mt1_nromat - 1)
        gri_varie.GriValoreNumero(gri_varie.GriNumRig - 1, 1) = mt1_potmat(mt1_nromat - 1)
        gri_varie.Invalidate()
    End Sub
    'elimina una riga varie
    Private Sub bt_eli_varie_Click(sender As System.Object, e As System.EventArgs) Handles bt_eli_varie.Click
        Dim indr1 As Integer
        Dim indr2 As Integer
        Dim indint As Integer

        ' Category 8 delete of the selected row at indr1.
        If gri_varie.GriSelRighe(indr1, indr2) > 0 Then ' rimuove riga/e
            indint = CercaIndiceMateriale(8, indr1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_varie.GriEliRig(indr1, 1, False)
            End If
        Else 'rimuove ultima riga
            ' Fallback to the last category 8 row.
            indint = CercaIndiceMateriale(8, gri_varie.GriNumRig - 1)
            If (indint <> -1) Then
                EliminaMateriale(indint)
                gri_varie.GriEliRig(gri_varie.GriNumRig - 1, 1, False)
            End If
        End If
    End Sub

    'metti i dati di default
    Private Sub b_reset_Click(sender As System.Object, e As System.EventArgs) Handles b_reset.Click
        ' Replaces the arrays with the defaults in memory only; the file changes only if b_custom
        ' is pressed afterwards, and Cancel still restores the snapshot taken at Load.
        Call MaterialiDiDefault()
        ' Every grid is configured again with GriImposta and 0 rows before RiempiTabelle, because
        ' RiempiTabelle only appends rows.
        PreparaTabellaMobilio()
        PreparaTabellaMatCostruzione()
        PreparaTabellaMatPlastici()
        PreparaTabellaMatCartacei()
        PreparaTabellaMatTessili()
        PreparaTabellaMatCombustibili()
        PreparaTabellaAlimentari()
        PreparaTabellaLiquidi()
        PreparaTabellaVarie()
        ' Rebuilds all nine grids from the default list, so the rows line up with the new flat
        ' indexes.
        Call RiempiTabelle()
    End Sub
    'conferma i dati
    Private Sub b_ok_Click(sender As System.Object, e As System.EventArgs) Handles b_ok.Click
        ' The edits stay in the arrays and the dialog returns OK; nothing is written to the file
        ' here.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    'annulla modifiche dai dati
    Private Sub b_annulla_Click(sender As System.Object, e As System.EventArgs) Handles b_annulla.Click
        ' The restore runs before closing, so the caller sees the arrays and the selection as they
        ' were when Load took the snapshot.
        Call backup_ripristina()
        ' Cancel reports DialogResult.No rather than Cancel, which callers must check for.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    'salva il file in custom
    Private Sub b_custom_Click(sender As System.Object, e As System.EventArgs) Handles b_custom.Click
        Dim f_file As String
        ' Writes the current arrays, edits included, to the same file Load reads, so they become
        ' the starting data the next time the dialog opens.
        f_file = NomeFileCombustibili()
        FileSalvaCombustibili(f_file)
    End Sub

    ''' <summary>
    ''' Opens the manual at a fixed reference; any exception is caught and turned into a warning.
    ''' </summary>
    Private Sub bt_maunale2_Click(sender As System.Object, e As System.EventArgs) Handles bt_maunale2.Click
        ' ApriManuale receives an empty first argument, the "[Rif.2]" marker and "75".
        Try
            MideVan03.Module1.ApriManuale("", "[Rif.2]", "75")
        Catch ex As Exception
            ' On failure the user is told to open the pdf version with its own button; the dialog
            ' title comes from g_dp.TitoloProg.
            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub
End Class
