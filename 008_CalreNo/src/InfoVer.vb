' Builds a summary form listing, for each foundation check, which footings and beams pass, fail,
' are not covered by the check, or lack data. On load, ControllaVerifiche reads the shared
' analysis results and sorts every element index into one of four lists per check.
' AggiornaControlliGriglia then writes those lists into an 11-row grid, one row per check. The
' SdaVetInteri fields are the only state the two methods share, so the grid must be filled after
' the classification has run. m_salvatutto, set by the caller before the form loads, decides
' whether p_salvatutto or bt_esci is shown. Button2 and Button3 close the form with DialogResult
' Yes or No.
Imports MideVan

Public Class InfoVer
    ''' <summary>
    ''' Read only in InfoVer_Load, so it must be assigned before the form is shown; changing it
    ''' afterwards has no effect on which controls are visible.
    ''' </summary>
    Public m_salvatutto As Boolean = False

    ''' <summary>
    ''' Each check has four lists of zero-based element indices, with suffixes meaning verified, not
    ''' verified, not provided and no data; each grid row shows the four in that column order. The
    ''' lists are only appended to in ControllaVerifiche and never cleared, so each call adds to
    ''' what earlier calls stored.
    ''' </summary>
    Dim Verif_geo_capPort_ver As New SdaVetInteri
    Dim Verif_geo_capPort_nonver As New SdaVetInteri
    Dim Verif_geo_capPort_nonprev As New SdaVetInteri
    Dim Verif_geo_capPort_nodati As New SdaVetInteri

    ''' <summary>
    ''' Settlement lists, filled for every footing whatever design code flag is set.
    ''' </summary>
    Dim Verif_geo_Cedim_ver As New SdaVetInteri
    Dim Verif_geo_Cedim_nonver As New SdaVetInteri
    Dim Verif_geo_Cedim_nonprev As New SdaVetInteri
    Dim Verif_geo_Cedim_nodati As New SdaVetInteri

    ''' <summary>
    ''' Sliding lists; the check uses PositiveInfinity, not NegativeInfinity as capacity does, to
    ''' mark missing data.
    ''' </summary>
    Dim Verif_geo_Scor_ver As New SdaVetInteri
    Dim Verif_geo_Scor_nonver As New SdaVetInteri
    Dim Verif_geo_Scor_nonprev As New SdaVetInteri
    Dim Verif_geo_Scor_nodati As New SdaVetInteri

    ''' <summary>
    ''' Contact-pressure lists for the lean-concrete layer (counted against PL11_ozpC_maxSig_mgr).
    ''' </summary>
    Dim Verif_str_tensMgr_ver As New SdaVetInteri
    Dim Verif_str_tensMgr_nonver As New SdaVetInteri
    Dim Verif_str_tensMgr_nonprev As New SdaVetInteri
    Dim Verif_str_tensMgr_nodati As New SdaVetInteri

    ''' <summary>
    ''' Soil-pressure lists (counted against PL11_ozpC_maxSig_ter).
    ''' </summary>
    Dim Verif_str_tensTer_ver As New SdaVetInteri
    Dim Verif_str_tensTer_nonver As New SdaVetInteri
    Dim Verif_str_tensTer_nonprev As New SdaVetInteri
    Dim Verif_str_tensTer_nodati As New SdaVetInteri

    ''' <summary>
    ''' Footing flexure, shear and punching lists, one group each, filled from the per-footing
    ''' PL9_ver results.
    ''' </summary>
    Dim Verif_str_pl_flex_ver As New SdaVetInteri
    Dim Verif_str_pl_flex_nonver As New SdaVetInteri
    Dim Verif_str_pl_flex_nonprev As New SdaVetInteri
    Dim Verif_str_pl_flex_nodati As New SdaVetInteri

    Dim Verif_str_pl_tagl_ver As New SdaVetInteri
    Dim Verif_str_pl_tagl_nonver As New SdaVetInteri
    Dim Verif_str_pl_tagl_nonprev As New SdaVetInteri
    Dim Verif_str_pl_tagl_nodati As New SdaVetInteri

    Dim Verif_str_pl_punz_ver As New SdaVetInteri
    Dim Verif_str_pl_punz_nonver As New SdaVetInteri
    Dim Verif_str_pl_punz_nonprev As New SdaVetInteri
    Dim Verif_str_pl_punz_nodati As New SdaVetInteri

    ''' <summary>
    ''' Flexure lists for the lean-concrete layer; footings flagged in PL1_pl_quad_magr or
    ''' PL1_pl_rett_magr go to the not-provided list.
    ''' </summary>
    Dim Verif_str_Smagr_flex_ver As New SdaVetInteri
    Dim Verif_str_Smagr_flex_nonver As New SdaVetInteri
    Dim Verif_str_Smagr_flex_nonprev As New SdaVetInteri
    Dim Verif_str_Smagr_flex_nodati As New SdaVetInteri

    ''' <summary>
    ''' Socket lists; footings with any socket type other than nessuno or rastremato go straight to
    ''' not-provided.
    ''' </summary>
    Dim Verif_str_bc_ver As New SdaVetInteri
    Dim Verif_str_bc_nonver As New SdaVetInteri
    Dim Verif_str_bc_nonprev As New SdaVetInteri
    Dim Verif_str_bc_nodati As New SdaVetInteri

    ''' <summary>
    ''' Beam lists, indexed over PL1_n_travi rather than the footings, and shown through
    ''' EtichettaTraveIndici instead of plain numbers.
    ''' </summary>
    Dim Verif_str_tr_ver As New SdaVetInteri
    Dim Verif_str_tr_nonver As New SdaVetInteri
    Dim Verif_str_tr_nonprev As New SdaVetInteri
    Dim Verif_str_tr_nodati As New SdaVetInteri

    Public Sub New()
        InitializeComponent()
        ' Called after InitializeComponent, so the controls it receives through Me already exist.
        WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub InfoVer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The two controls are mutually exclusive: with m_salvatutto True only the panel shows,
        ' otherwise only the exit button.
        p_salvatutto.Visible = m_salvatutto
        bt_esci.Visible = Not m_salvatutto

        ' Both steps share one Try, so an exception while classifying also skips the grid fill and
        ' leaves only the message box; the form still opens.
        Try
            ControllaVerifiche()
            AggiornaControlliGriglia()
        Catch ex As Exception
            MessageBox.Show("Errore nella lettura dei risultati, verificare i dati e riavviare l'analisi.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes column 0 as the check label and columns 1 to 4 as the verified, not-verified,
    ''' not-provided and no-data lists. Rows follow a fixed order from capacity (0) to beams (10).
    ''' It reads only the lists, so it shows nothing useful unless ControllaVerifiche has run first.
    ''' </summary>
    Public Sub AggiornaControlliGriglia()

        Dim Eitem() As Integer = {}
        Dim Estringa As String
        Dim Eint As Integer

        ' Eleven rows, one per check block below; adding a check means raising this count and
        ' using the next row index.
        CtrGri_infoVer.GriNumRig = 11
        ' Base column offset; every block writes at cont_col to cont_col + 4, so changing it
        ' shifts all five columns together.
        Dim cont_col As Integer = 0

        'CAPACITA' PORTANTE
        Estringa = ""
        Estringa = "- Capacità Portante"
        CtrGri_infoVer.GriValoreStringa(0, cont_col) = Estringa

        Estringa = ""
        ' For an empty list Numero - 1 is -1, which ReDim turns into a zero-length array and the
        ' loop skips, so the cell gets whatever the helper returns for no items.
        ReDim Eitem(Verif_geo_capPort_ver.Numero - 1)
        For I = 0 To Verif_geo_capPort_ver.Numero - 1
            ' Indices are stored zero-based and shown one-based, e.g. stored footings 0, 1, 2 and
            ' 5 are passed as 1, 2, 3 and 6.
            Eitem(I) = Verif_geo_capPort_ver.Elemento(I) + 1
        Next
        ' The helper from MideVan turns the one-based numbers into the cell text, with "," and "-"
        ' passed as separators and False as the last argument; every later block calls it the same
        ' way.
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(0, cont_col + 1) = Estringa

        ReDim Eitem(Verif_geo_capPort_nonver.Numero - 1)
        For I = 0 To Verif_geo_capPort_nonver.Numero - 1
            Eitem(I) = Verif_geo_capPort_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(0, cont_col + 2) = Estringa

        ReDim Eitem(Verif_geo_capPort_nonprev.Numero - 1)
        For I = 0 To Verif_geo_capPort_nonprev.Numero - 1
            Eitem(I) = Verif_geo_capPort_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(0, cont_col + 3) = Estringa

        ReDim Eitem(Verif_geo_capPort_nodati.Numero - 1)
        For I = 0 To Verif_geo_capPort_nodati.Numero - 1
            Eitem(I) = Verif_geo_capPort_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(0, cont_col + 4) = Estringa

        'CEDIMENTI
        Estringa = ""
        Estringa = "- Cedimenti"
        CtrGri_infoVer.GriValoreStringa(1, cont_col) = Estringa

        Estringa = ""
        ' Same four-column pattern as the capacity row, applied to the settlement lists on row 1.
        ReDim Eitem(Verif_geo_Cedim_ver.Numero - 1)
        For I = 0 To Verif_geo_Cedim_ver.Numero - 1
            Eitem(I) = Verif_geo_Cedim_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(1, cont_col + 1) = Estringa

        ReDim Eitem(Verif_geo_Cedim_nonver.Numero - 1)
        For I = 0 To Verif_geo_Cedim_nonver.Numero - 1
            Eitem(I) = Verif_geo_Cedim_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(1, cont_col + 2) = Estringa

        ReDim Eitem(Verif_geo_Cedim_nonprev.Numero - 1)
        For I = 0 To Verif_geo_Cedim_nonprev.Numero - 1
            Eitem(I) = Verif_geo_Cedim_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(1, cont_col + 3) = Estringa

        ReDim Eitem(Verif_geo_Cedim_nodati.Numero - 1)
        For I = 0 To Verif_geo_Cedim_nodati.Numero - 1
            Eitem(I) = Verif_geo_Cedim_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(1, cont_col + 4) = Estringa

        'SCORRIMENTO
        Estringa = ""
        Estringa = "- Scorrimento"
        CtrGri_infoVer.GriValoreStringa(2, cont_col) = Estringa

        Estringa = ""
        ' Row 2 repeats the pattern for sliding.
        ReDim Eitem(Verif_geo_Scor_ver.Numero - 1)
        For I = 0 To Verif_geo_Scor_ver.Numero - 1
            Eitem(I) = Verif_geo_Scor_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(2, cont_col + 1) = Estringa

        ReDim Eitem(Verif_geo_Scor_nonver.Numero - 1)
        For I = 0 To Verif_geo_Scor_nonver.Numero - 1
            Eitem(I) = Verif_geo_Scor_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(2, cont_col + 2) = Estringa

        ReDim Eitem(Verif_geo_Scor_nonprev.Numero - 1)
        For I = 0 To Verif_geo_Scor_nonprev.Numero - 1
            Eitem(I) = Verif_geo_Scor_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(2, cont_col + 3) = Estringa

        ReDim Eitem(Verif_geo_Scor_nodati.Numero - 1)
        For I = 0 To Verif_geo_Scor_nodati.Numero - 1
            Eitem(I) = Verif_geo_Scor_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(2, cont_col + 4) = Estringa

        'TENSIONI SUL MAGRONE
        Estringa = ""
        Estringa = "- Tensioni sul Magrone"
        CtrGri_infoVer.GriValoreStringa(3, cont_col) = Estringa

        Estringa = ""
        ' Row 3 repeats the pattern for the lean-concrete contact pressures.
        ReDim Eitem(Verif_str_tensMgr_ver.Numero - 1)
        For I = 0 To Verif_str_tensMgr_ver.Numero - 1
            Eitem(I) = Verif_str_tensMgr_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(3, cont_col + 1) = Estringa

        ReDim Eitem(Verif_str_tensMgr_nonver.Numero - 1)
        For I = 0 To Verif_str_tensMgr_nonver.Numero - 1
            Eitem(I) = Verif_str_tensMgr_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(3, cont_col + 2) = Estringa

        ReDim Eitem(Verif_str_tensMgr_nonprev.Numero - 1)
        For I = 0 To Verif_str_tensMgr_nonprev.Numero - 1
            Eitem(I) = Verif_str_tensMgr_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(3, cont_col + 3) = Estringa

        ReDim Eitem(Verif_str_tensMgr_nodati.Numero - 1)
        For I = 0 To Verif_str_tensMgr_nodati.Numero - 1
            Eitem(I) = Verif_str_tensMgr_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(3, cont_col + 4) = Estringa

        'TENSIONI SUL TERRENO
        Estringa = ""
        Estringa = "- Tensioni sul Terreno"
        CtrGri_infoVer.GriValoreStringa(4, cont_col) = Estringa

        Estringa = ""
        ' Row 4 repeats the pattern for soil pressures.
        ReDim Eitem(Verif_str_tensTer_ver.Numero - 1)
        For I = 0 To Verif_str_tensTer_ver.Numero - 1
            Eitem(I) = Verif_str_tensTer_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(4, cont_col + 1) = Estringa

        ReDim Eitem(Verif_str_tensTer_nonver.Numero - 1)
        For I = 0 To Verif_str_tensTer_nonver.Numero - 1
            Eitem(I) = Verif_str_tensTer_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(4, cont_col + 2) = Estringa

        ReDim Eitem(Verif_str_tensTer_nonprev.Numero - 1)
        For I = 0 To Verif_str_tensTer_nonprev.Numero - 1
            Eitem(I) = Verif_str_tensTer_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(4, cont_col + 3) = Estringa

        ReDim Eitem(Verif_str_tensTer_nodati.Numero - 1)
        For I = 0 To Verif_str_tensTer_nodati.Numero - 1
            Eitem(I) = Verif_str_tensTer_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(4, cont_col + 4) = Estringa

        'verif. Flex PLINTO
        Estringa = ""
        Estringa = "- verif. Flex PLINTO"
        CtrGri_infoVer.GriValoreStringa(5, cont_col) = Estringa

        Estringa = ""
        ' Rows 5 to 7 repeat the pattern for footing flexure, shear and punching.
        ReDim Eitem(Verif_str_pl_flex_ver.Numero - 1)
        For I = 0 To Verif_str_pl_flex_ver.Numero - 1
            Eitem(I) = Verif_str_pl_flex_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(5, cont_col + 1) = Estringa

        ReDim Eitem(Verif_str_pl_flex_nonver.Numero - 1)
        For I = 0 To Verif_str_pl_flex_nonver.Numero - 1
            Eitem(I) = Verif_str_pl_flex_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(5, cont_col + 2) = Estringa

        ReDim Eitem(Verif_str_pl_flex_nonprev.Numero - 1)
        For I = 0 To Verif_str_pl_flex_nonprev.Numero - 1
            Eitem(I) = Verif_str_pl_flex_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(5, cont_col + 3) = Estringa

        ReDim Eitem(Verif_str_pl_flex_nodati.Numero - 1)
        For I = 0 To Verif_str_pl_flex_nodati.Numero - 1
            Eitem(I) = Verif_str_pl_flex_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(5, cont_col + 4) = Estringa

        'verif. Taglio PLINTO
        Estringa = ""
        Estringa = "- verif. Taglio PLINTO"
        CtrGri_infoVer.GriValoreStringa(6, cont_col) = Estringa

        Estringa = ""
        ReDim Eitem(Verif_str_pl_tagl_ver.Numero - 1)
        For I = 0 To Verif_str_pl_tagl_ver.Numero - 1
            Eitem(I) = Verif_str_pl_tagl_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(6, cont_col + 1) = Estringa

        ReDim Eitem(Verif_str_pl_tagl_nonver.Numero - 1)
        For I = 0 To Verif_str_pl_tagl_nonver.Numero - 1
            Eitem(I) = Verif_str_pl_tagl_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(6, cont_col + 2) = Estringa

        ReDim Eitem(Verif_str_pl_tagl_nonprev.Numero - 1)
        For I = 0 To Verif_str_pl_tagl_nonprev.Numero - 1
            Eitem(I) = Verif_str_pl_tagl_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(6, cont_col + 3) = Estringa

        ReDim Eitem(Verif_str_pl_tagl_nodati.Numero - 1)
        For I = 0 To Verif_str_pl_tagl_nodati.Numero - 1
            Eitem(I) = Verif_str_pl_tagl_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(6, cont_col + 4) = Estringa

        'verif. Punz PLINTO
        Estringa = ""
        Estringa = "- verif. Punz PLINTO"
        CtrGri_infoVer.GriValoreStringa(7, cont_col) = Estringa

        Estringa = ""
        ReDim Eitem(Verif_str_pl_punz_ver.Numero - 1)
        For I = 0 To Verif_str_pl_punz_ver.Numero - 1
            Eitem(I) = Verif_str_pl_punz_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(7, cont_col + 1) = Estringa

        ReDim Eitem(Verif_str_pl_punz_nonver.Numero - 1)
        For I = 0 To Verif_str_pl_punz_nonver.Numero - 1
            Eitem(I) = Verif_str_pl_punz_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(7, cont_col + 2) = Estringa

        ReDim Eitem(Verif_str_pl_punz_nonprev.Numero - 1)
        For I = 0 To Verif_str_pl_punz_nonprev.Numero - 1
            Eitem(I) = Verif_str_pl_punz_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(7, cont_col + 3) = Estringa

        ReDim Eitem(Verif_str_pl_punz_nodati.Numero - 1)
        For I = 0 To Verif_str_pl_punz_nodati.Numero - 1
            Eitem(I) = Verif_str_pl_punz_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(7, cont_col + 4) = Estringa

        'verif. Flex Super MAGRONE
        Estringa = ""
        Estringa = "- verif. Flex Super MAGRONE"
        CtrGri_infoVer.GriValoreStringa(8, cont_col) = Estringa

        Estringa = ""
        ' Row 8 repeats the pattern for lean-concrete flexure.
        ReDim Eitem(Verif_str_Smagr_flex_ver.Numero - 1)
        For I = 0 To Verif_str_Smagr_flex_ver.Numero - 1
            Eitem(I) = Verif_str_Smagr_flex_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(8, cont_col + 1) = Estringa

        ReDim Eitem(Verif_str_Smagr_flex_nonver.Numero - 1)
        For I = 0 To Verif_str_Smagr_flex_nonver.Numero - 1
            Eitem(I) = Verif_str_Smagr_flex_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(8, cont_col + 2) = Estringa

        ReDim Eitem(Verif_str_Smagr_flex_nonprev.Numero - 1)
        For I = 0 To Verif_str_Smagr_flex_nonprev.Numero - 1
            Eitem(I) = Verif_str_Smagr_flex_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(8, cont_col + 3) = Estringa

        ReDim Eitem(Verif_str_Smagr_flex_nodati.Numero - 1)
        For I = 0 To Verif_str_Smagr_flex_nodati.Numero - 1
            Eitem(I) = Verif_str_Smagr_flex_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(8, cont_col + 4) = Estringa

        'verif. BICCHIERI
        Estringa = ""
        Estringa = "- verif. BICCHIERI"
        CtrGri_infoVer.GriValoreStringa(9, cont_col) = Estringa

        Estringa = ""
        ' Row 9 repeats the pattern for sockets.
        ReDim Eitem(Verif_str_bc_ver.Numero - 1)
        For I = 0 To Verif_str_bc_ver.Numero - 1
            Eitem(I) = Verif_str_bc_ver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(9, cont_col + 1) = Estringa

        ReDim Eitem(Verif_str_bc_nonver.Numero - 1)
        For I = 0 To Verif_str_bc_nonver.Numero - 1
            Eitem(I) = Verif_str_bc_nonver.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(9, cont_col + 2) = Estringa

        ReDim Eitem(Verif_str_bc_nonprev.Numero - 1)
        For I = 0 To Verif_str_bc_nonprev.Numero - 1
            Eitem(I) = Verif_str_bc_nonprev.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(9, cont_col + 3) = Estringa

        ReDim Eitem(Verif_str_bc_nodati.Numero - 1)
        For I = 0 To Verif_str_bc_nodati.Numero - 1
            Eitem(I) = Verif_str_bc_nodati.Elemento(I) + 1
        Next
        Estringa = MideVan.Util.StringaDaElencoInteriOrdinato(Eitem, ",", "-", False)
        CtrGri_infoVer.GriValoreStringa(9, cont_col + 4) = Estringa

        'verif. TRAVI
        Estringa = ""
        Estringa = "- verif. TRAVI"
        CtrGri_infoVer.GriValoreStringa(10, cont_col) = Estringa

        ' Beams do not use the number-list helper. Each raw zero-based index goes to
        ' EtichettaTraveIndici without the +1, and every label is followed by a comma, so two
        ' beams give "label,label," and an empty list gives "".
        Estringa = ""
        For I = 0 To Verif_str_tr_ver.Numero - 1
            Eint = Verif_str_tr_ver.Elemento(I)
            Estringa = Estringa & EtichettaTraveIndici(Eint) & ","
        Next
        CtrGri_infoVer.GriValoreStringa(10, cont_col + 1) = Estringa

        Estringa = ""
        For I = 0 To Verif_str_tr_nonver.Numero - 1
            Eint = Verif_str_tr_nonver.Elemento(I)
            Estringa = Estringa & EtichettaTraveIndici(Eint) & ","
        Next
        CtrGri_infoVer.GriValoreStringa(10, cont_col + 2) = Estringa

        Estringa = ""
        For I = 0 To Verif_str_tr_nonprev.Numero - 1
            Eint = Verif_str_tr_nonprev.Elemento(I)
            Estringa = Estringa & EtichettaTraveIndici(Eint) & ","
        Next
        CtrGri_infoVer.GriValoreStringa(10, cont_col + 3) = Estringa

        Estringa = ""
        For I = 0 To Verif_str_tr_nodati.Numero - 1
            Eint = Verif_str_tr_nodati.Elemento(I)
            Estringa = Estringa & EtichettaTraveIndici(Eint) & ","
        Next
        CtrGri_infoVer.GriValoreStringa(10, cont_col + 4) = Estringa
    End Sub

    ''' <summary>
    ''' Sorts each footing of PL1_n_plinti, skipping type nessuno, and each beam of PL1_n_travi,
    ''' into one list per check by reading the shared result arrays. Which branch runs for capacity,
    ''' sliding and punching depends on PL5_DM_ok versus PL5_EC_ok/PL5_NTC_ok. If none of those
    ''' flags is set, those three checks add nothing. Within each chain the first matching condition
    ''' wins, so the order of the ElseIf tests sets the priority.
    ''' </summary>
    Public Sub ControllaVerifiche()

        Dim tip As tipo_plinto
        Dim punt As Integer
        Dim Pi1 As Integer
        Dim Pi2 As Integer
        Dim Pi3 As Integer
        Dim Pi4 As Integer
        Dim Pd1 As Double

        Dim Nper As Integer
        Dim Per_Mod As Double
        Dim Per_Min As Double
        Dim pos_ok As Boolean
        Dim neg_ok As Boolean
        Dim Nv As Integer
        Dim num_loop As Integer
        ' Starts at 100.0 but is overwritten for every footing in the EC/NTC punching loop before
        ' it is read.
        Dim verificaImp As Double = 100.0
        Dim Afstaffe As Double

        ' DM branch: a footing with piles (pile count at its PL1_puntat_plinto slot > 0) is
        ' not-provided before its factor is looked at. NegativeInfinity marks missing data, and
        ' otherwise the safety factor splits at 1. A NaN factor fails every test and lands in no
        ' list.
        If PL5_DM_ok Then
            For i = 0 To PL1_n_plinti - 1
                tip = PL1_tipo_plinto(i)
                punt = PL1_puntat_plinto(i)

                If tip <> tipo_plinto.nessuno Then
                    If tip = tipo_plinto.quadrato And PL10_quad_num_paliplinto(punt) > 0 Then
                        Verif_geo_capPort_nonprev.Aggiungi(i)
                    ElseIf tip = tipo_plinto.rettangolare And PL10_rett_num_paliplinto(punt) > 0 Then
                        Verif_geo_capPort_nonprev.Aggiungi(i)
                    ElseIf PL9_ver(i).cp_fs = Double.NegativeInfinity Then
                        Verif_geo_capPort_nodati.Aggiungi(i)
                    ElseIf PL9_ver(i).cp_fs >= 1 Then
                        Verif_geo_capPort_ver.Aggiungi(i)
                    ElseIf PL9_ver(i).cp_fs < 1 Then
                        Verif_geo_capPort_nonver.Aggiungi(i)
                    End If
                End If
            Next

        ElseIf PL5_EC_ok Or PL5_NTC_ok Then
            For i = 0 To PL1_n_plinti - 1
                tip = PL1_tipo_plinto(i)
                punt = PL1_puntat_plinto(i)
                If tip <> tipo_plinto.nessuno Then
                    ' For footings on piles under EC/NTC, the worst pile decides. E.g. pile
                    ' factors 1.3, 0.9 and 1.1 give fs = 0.9 and the not-verified list. Here the
                    ' no-data marker is -1, not NegativeInfinity.
                    If PuntoMagliaSuPali(i) Then
                        Select Case PL1_tipo_plinto(i)
                            Case tipo_plinto.quadrato
                                ' fs is seeded from pile row 0, which the loop revisits. With a
                                ' pile count of 0 the loop is empty and row 0 alone decides.
                                Dim fs As Double = ris_cp_pal_Fs(i, 0)
                                For N_row = 0 To PL10_quad_num_paliplinto(punt) - 1
                                    fs = Math.Min(fs, ris_cp_pal_Fs(i, N_row))
                                Next
                                If fs = -1 Then
                                    Verif_geo_capPort_nodati.Aggiungi(i)
                                ElseIf fs >= 1 Then
                                    Verif_geo_capPort_ver.Aggiungi(i)
                                ElseIf fs < 1 Then
                                    Verif_geo_capPort_nonver.Aggiungi(i)
                                End If

                            Case tipo_plinto.rettangolare
                                Dim fs As Double = ris_cp_pal_Fs(i, 0)
                                For N_row = 0 To PL10_rett_num_paliplinto(punt) - 1
                                    fs = Math.Min(fs, ris_cp_pal_Fs(i, N_row))
                                Next
                                If fs = -1 Then
                                    Verif_geo_capPort_nodati.Aggiungi(i)
                                ElseIf fs >= 1 Then
                                    Verif_geo_capPort_ver.Aggiungi(i)
                                ElseIf fs < 1 Then
                                    Verif_geo_capPort_nonver.Aggiungi(i)
                                End If
                        End Select
                    Else
                        ' Footings not on piles use the same single-factor test as the DM branch.
                        If PL9_ver(i).cp_fs = Double.NegativeInfinity Then
                            Verif_geo_capPort_nodati.Aggiungi(i)
                        ElseIf PL9_ver(i).cp_fs >= 1 Then
                            Verif_geo_capPort_ver.Aggiungi(i)
                        ElseIf PL9_ver(i).cp_fs < 1 Then
                            Verif_geo_capPort_nonver.Aggiungi(i)
                        End If
                    End If
                End If
            Next
        End If

        ' Settlement has no code-flag branch. Piled footings are not-provided, and
        ' PositiveInfinity in either the immediate or long-term value means no data. Either value
        ' above PL11_ozpC_maxCed fails, e.g. with a limit of 2.5 the values 1.8 and 3.0 give
        ' not-verified. Anything else, including NaN, counts as verified.
        For i = 0 To PL1_n_plinti - 1
            tip = PL1_tipo_plinto(i)
            punt = PL1_puntat_plinto(i)
            If tip <> tipo_plinto.nessuno Then
                If tip = tipo_plinto.quadrato And PL10_quad_num_paliplinto(punt) > 0 Then
                    Verif_geo_Cedim_nonprev.Aggiungi(i)
                ElseIf tip = tipo_plinto.rettangolare And PL10_rett_num_paliplinto(punt) > 0 Then
                    Verif_geo_Cedim_nonprev.Aggiungi(i)
                ElseIf PL9_ver(i).ced_cedim = Double.PositiveInfinity Or PL9_ver(i).ced_cedimlt = Double.PositiveInfinity Then
                    Verif_geo_Cedim_nodati.Aggiungi(i)
                ElseIf PL9_ver(i).ced_cedim > PL11_ozpC_maxCed Or PL9_ver(i).ced_cedimlt > PL11_ozpC_maxCed Then
                    Verif_geo_Cedim_nonver.Aggiungi(i)
                Else
                    Verif_geo_Cedim_ver.Aggiungi(i)
                End If
            End If
        Next

        ' Both branches of the sliding check apply identical tests, so the design code only
        ' decides whether the check runs at all. Piled footings are not-provided first, then
        ' PositiveInfinity means no data, then the factor splits at 1.
        If PL5_DM_ok Then
            For i = 0 To PL1_n_plinti - 1
                tip = PL1_tipo_plinto(i)
                punt = PL1_puntat_plinto(i)
                If tip <> tipo_plinto.nessuno Then
                    If tip = tipo_plinto.quadrato And PL10_quad_num_paliplinto(punt) > 0 Then
                        Verif_geo_Scor_nonprev.Aggiungi(i)
                    ElseIf tip = tipo_plinto.rettangolare And PL10_rett_num_paliplinto(punt) > 0 Then
                        Verif_geo_Scor_nonprev.Aggiungi(i)
                    ElseIf PL9_ver(i).sc_fs = Double.PositiveInfinity Then
                        Verif_geo_Scor_nodati.Aggiungi(i)
                    ElseIf PL9_ver(i).sc_fs >= 1 Then
                        Verif_geo_Scor_ver.Aggiungi(i)
                    ElseIf PL9_ver(i).sc_fs < 1 Then
                        Verif_geo_Scor_nonver.Aggiungi(i)
                    End If
                End If
            Next

        ElseIf PL5_EC_ok Or PL5_NTC_ok Then
            For i = 0 To PL1_n_plinti - 1
                tip = PL1_tipo_plinto(i)
                punt = PL1_puntat_plinto(i)
                If tip <> tipo_plinto.nessuno Then
                    If tip = tipo_plinto.quadrato And PL10_quad_num_paliplinto(punt) > 0 Then
                        Verif_geo_Scor_nonprev.Aggiungi(i)
                    ElseIf tip = tipo_plinto.rettangolare And PL10_rett_num_paliplinto(punt) > 0 Then
                        Verif_geo_Scor_nonprev.Aggiungi(i)
                    ElseIf PL9_ver(i).sc_fs = Double.PositiveInfinity Then
                        Verif_geo_Scor_nodati.Aggiungi(i)
                    ElseIf PL9_ver(i).sc_fs >= 1 Then
                        Verif_geo_Scor_ver.Aggiungi(i)
                    ElseIf PL9_ver(i).sc_fs < 1 Then
                        Verif_geo_Scor_nonver.Aggiungi(i)
                    End If
                End If
            Next
        End If

        ' Counts every stress point of the footing into exactly one counter, then picks a list by
        ' priority: any point neither at/above nor below the limit (only NaN compares that way)
        ' means no data, then piles, then any point in Nv. The verified list needs exactly four
        ' points in Nper. A footing that matches none of these, e.g. three points all in Nper or
        ' an empty pm_vp, lands in no list.
        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                Nper = 0
                Nv = 0
                num_loop = 0
                Pi4 = 0

                ' The loop runs over the length of pm_vp but reads con_pl_sig at the same index,
                ' so both arrays are expected to be at least equally long.
                For j = 0 To PL9_ver(i).pm_vp.Length - 1
                    Select Case PL1_tipo_plinto(i)
                        Case tipo_plinto.quadrato
                            ' For a piled footing every point is counted in Pi4 and the stress is
                            ' not compared; Continue For here and the ElseIf chain in the
                            ' rectangular case have the same effect.
                            If PL10_quad_num_paliplinto(PL1_puntat_plinto(i)) > 0 Then
                                Pi4 = Pi4 + 1
                                Continue For
                            End If

                            If PL9_ver(i).con_pl_sig(j) >= PL11_ozpC_maxSig_mgr Then
                                Nper = Nper + 1
                            ElseIf PL9_ver(i).con_pl_sig(j) < PL11_ozpC_maxSig_mgr Then
                                Nv = Nv + 1
                            Else
                                num_loop = num_loop + 1
                            End If
                        Case tipo_plinto.rettangolare
                            If PL10_rett_num_paliplinto(PL1_puntat_plinto(i)) > 0 Then
                                Pi4 = Pi4 + 1
                            ElseIf PL9_ver(i).con_pl_sig(j) >= PL11_ozpC_maxSig_mgr Then
                                Nper = Nper + 1
                            ElseIf PL9_ver(i).con_pl_sig(j) < PL11_ozpC_maxSig_mgr Then
                                Nv = Nv + 1
                            Else
                                num_loop = num_loop + 1
                            End If
                    End Select
                Next


                ' E.g. four points all at or above PL11_ozpC_maxSig_mgr give Nper = 4 and the
                ' verified list, while three such points and one below give Nv = 1 and the
                ' not-verified list.
                If num_loop > 0 Then
                    Verif_str_tensMgr_nodati.Aggiungi(i)
                ElseIf Pi4 > 0 Then
                    Verif_str_tensMgr_nonprev.Aggiungi(i)
                ElseIf Nv > 0 Then
                    Verif_str_tensMgr_nonver.Aggiungi(i)
                ElseIf Nper = 4 Then
                    Verif_str_tensMgr_ver.Aggiungi(i)
                End If
            End If
        Next

        ' Same counting scheme as the lean-concrete contact check, using con_pl_sig_magr over the
        ' length of pm_vp_magr and the limit PL11_ozpC_maxSig_ter. Pi3 plays the no-data role, Pi4
        ' piles, Pi2 points below the limit and Pi1 points at or above it. Exactly four Pi1 points
        ' are needed for the verified list.
        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                Pi1 = 0
                Pi2 = 0
                Pi3 = 0
                Pi4 = 0

                For J = 0 To PL9_ver(i).pm_vp_magr.Length - 1

                    Select Case PL1_tipo_plinto(i)
                        Case tipo_plinto.quadrato
                            If PL10_quad_num_paliplinto(PL1_puntat_plinto(i)) > 0 Then
                                Pi4 = Pi4 + 1
                                Continue For
                            End If

                            If PL9_ver(i).con_pl_sig_magr(J) >= PL11_ozpC_maxSig_ter Then
                                Pi1 = Pi1 + 1
                            ElseIf PL9_ver(i).con_pl_sig_magr(J) < PL11_ozpC_maxSig_ter Then
                                Pi2 = Pi2 + 1
                            Else
                                Pi3 = Pi3 + 1
                            End If
                        Case tipo_plinto.rettangolare
                            If PL10_rett_num_paliplinto(PL1_puntat_plinto(i)) > 0 Then
                                Pi4 = Pi4 + 1
                            ElseIf PL9_ver(i).con_pl_sig_magr(J) >= PL11_ozpC_maxSig_ter Then
                                Pi1 = Pi1 + 1
                            ElseIf PL9_ver(i).con_pl_sig_magr(J) < PL11_ozpC_maxSig_ter Then
                                Pi2 = Pi2 + 1
                            Else
                                Pi3 = Pi3 + 1
                            End If
                    End Select
                Next

                If Pi3 > 0 Then
                    Verif_str_tensTer_nodati.Aggiungi(i)
                ElseIf Pi4 > 0 Then
                    Verif_str_tensTer_nonprev.Aggiungi(i)
                ElseIf Pi2 > 0 Then
                    Verif_str_tensTer_nonver.Aggiungi(i)
                ElseIf Pi1 = 4 Then
                    Verif_str_tensTer_ver.Aggiungi(i)
                End If
            End If
        Next

        ' All four side factors are checked together. Either infinity on any side means no data,
        ' any factor below 1 fails, and otherwise the footing is verified. A NaN factor is false
        ' in every comparison and so reaches the verified list.
        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                If PL9_ver(i).flex_mom_fs_x_sx = Double.PositiveInfinity Or PL9_ver(i).flex_mom_fs_x_dx = Double.PositiveInfinity Or _
                    PL9_ver(i).flex_mom_fs_y_sx = Double.PositiveInfinity Or PL9_ver(i).flex_mom_fs_y_dx = Double.PositiveInfinity Then 'e' infinito ad uno dei momenti resistenti
                    Verif_str_pl_flex_nodati.Aggiungi(i)
                ElseIf PL9_ver(i).flex_mom_fs_x_sx = Double.NegativeInfinity Or PL9_ver(i).flex_mom_fs_x_dx = Double.NegativeInfinity Or _
                    PL9_ver(i).flex_mom_fs_y_sx = Double.NegativeInfinity Or PL9_ver(i).flex_mom_fs_y_dx = Double.NegativeInfinity Then
                    Verif_str_pl_flex_nodati.Aggiungi(i)
                ElseIf PL9_ver(i).flex_mom_fs_x_sx < 1 Or PL9_ver(i).flex_mom_fs_x_dx < 1 Or PL9_ver(i).flex_mom_fs_y_sx < 1 Or PL9_ver(i).flex_mom_fs_y_dx < 1 Then
                    Verif_str_pl_flex_nonver.Aggiungi(i)
                Else
                    Verif_str_pl_flex_ver.Aggiungi(i)
                End If
            End If
        Next

        ' E.g. sides +Infinity, 1.2, 0.8 and 1.5 skip the first two tests and fail on the 0.8; all
        ' four sides at +Infinity go straight to verified.
        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                ' For shear, unlike flexure, PositiveInfinity on a side counts as a passing side
                ' rather than missing data. Only NegativeInfinity marks missing data.
                If PL9_ver(i).flex_tag_fs_x_sx = Double.PositiveInfinity And PL9_ver(i).flex_tag_fs_x_dx = Double.PositiveInfinity And _
                    PL9_ver(i).flex_tag_fs_y_sx = Double.PositiveInfinity And PL9_ver(i).flex_tag_fs_y_dx = Double.PositiveInfinity Then 'e' infinito a tutti i tagli resistenti
                    Verif_str_pl_tagl_ver.Aggiungi(i)
                ElseIf PL9_ver(i).flex_tag_fs_x_sx = Double.NegativeInfinity Or PL9_ver(i).flex_tag_fs_x_dx = Double.NegativeInfinity Or _
                    PL9_ver(i).flex_tag_fs_y_sx = Double.NegativeInfinity Or PL9_ver(i).flex_tag_fs_y_dx = Double.NegativeInfinity Then
                    Verif_str_pl_tagl_nodati.Aggiungi(i)
                ElseIf PL9_ver(i).flex_tag_fs_x_sx < 1 Or PL9_ver(i).flex_tag_fs_x_dx < 1 Or PL9_ver(i).flex_tag_fs_y_sx < 1 Or PL9_ver(i).flex_tag_fs_y_dx < 1 Then
                    Verif_str_pl_tagl_nonver.Aggiungi(i)
                Else
                    Verif_str_pl_tagl_ver.Aggiungi(i)
                End If
            End If
        Next

        ' DM punching uses one factor. Either infinity means no data, a negative value means
        ' not-provided, and values from 0 up to below 1 fail. E.g. -1 gives not-provided, 0.7
        ' not-verified and 1.2 verified.
        If PL5_DM_ok Then
            For i = 0 To PL1_n_plinti - 1
                If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                    If PL9_ver(i).punz_dm_fs = Double.PositiveInfinity Then
                        Verif_str_pl_punz_nodati.Aggiungi(i)
                    ElseIf PL9_ver(i).punz_dm_fs = Double.NegativeInfinity Then
                        Verif_str_pl_punz_nodati.Aggiungi(i)
                    ElseIf PL9_ver(i).punz_dm_fs < 0 Then
                        Verif_str_pl_punz_nonprev.Aggiungi(i)
                    ElseIf PL9_ver(i).punz_dm_fs < 1 Then
                        Verif_str_pl_punz_nonver.Aggiungi(i)
                    Else
                        Verif_str_pl_punz_ver.Aggiungi(i)
                    End If
                End If
            Next
        ElseIf PL5_EC_ok Or PL5_NTC_ok Then
            For i = 0 To PL1_n_plinti - 1
                If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                    ' Only the sign of this ratio is used; pass or fail comes from the stored
                    ' punz_ec_ok flag. A zero denominator with a nonzero numerator yields an
                    ' infinity of the numerator's sign. A 0/0 ratio yields NaN, which is not >= 0
                    ' and so is listed as not-provided, as is any negative ratio.
                    verificaImp = PL9_ver(i).punz_ec_Vpu / (PL9_ver(i).punz_ec_beta * PL9_ver(i).punz_ec_Vpd)
                    If verificaImp >= 0 Then
                        If PL9_ver(i).punz_ec_ok Then
                            Verif_str_pl_punz_ver.Aggiungi(i)
                        Else
                            Verif_str_pl_punz_nonver.Aggiungi(i)
                        End If
                    Else
                        Verif_str_pl_punz_nonprev.Aggiungi(i)
                    End If
                End If
            Next
        End If

        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                ' VB's And binds tighter than Or, so this reads (square and its quad flag) or
                ' (rectangular and its rect flag), each flag taken at the footing's
                ' PL1_puntat_plinto slot.
                If PL1_tipo_plinto(i) = tipo_plinto.quadrato And PL1_pl_quad_magr(PL1_puntat_plinto(i)) Or _
                    PL1_tipo_plinto(i) = tipo_plinto.rettangolare And PL1_pl_rett_magr(PL1_puntat_plinto(i)) Then
                    Verif_str_Smagr_flex_nonprev.Aggiungi(i)
                ElseIf PL9_ver(i).flex_mom_fs_x_sx_magr = Double.PositiveInfinity Or PL9_ver(i).flex_mom_fs_x_dx_magr = Double.PositiveInfinity Or _
                    PL9_ver(i).flex_mom_fs_y_sx_magr = Double.PositiveInfinity Or PL9_ver(i).flex_mom_fs_y_dx_magr = Double.PositiveInfinity Then
                    Verif_str_Smagr_flex_nodati.Aggiungi(i)
                ElseIf PL9_ver(i).flex_mom_fs_x_sx_magr = Double.NegativeInfinity Or PL9_ver(i).flex_mom_fs_x_dx_magr = Double.NegativeInfinity Or _
                    PL9_ver(i).flex_mom_fs_y_sx_magr = Double.NegativeInfinity Or PL9_ver(i).flex_mom_fs_y_dx_magr = Double.NegativeInfinity Then
                    Verif_str_Smagr_flex_nodati.Aggiungi(i)
                ElseIf PL9_ver(i).flex_mom_fs_x_sx_magr < 1 Or PL9_ver(i).flex_mom_fs_x_dx_magr < 1 Or _
                    PL9_ver(i).flex_mom_fs_y_sx_magr < 1 Or PL9_ver(i).flex_mom_fs_y_dx_magr < 1 Then
                    Verif_str_Smagr_flex_nonver.Aggiungi(i)
                Else
                    Verif_str_Smagr_flex_ver.Aggiungi(i)
                End If
            End If
        Next

        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(i) <> tipo_plinto.nessuno Then
                ' Only footings with socket type nessuno or rastremato are checked further. Every
                ' other socket type is not-provided, while nessuno footings still go through the
                ' comparisons below.
                If PL1_tipo_bicch(i) <> tipo_bicch.nessuno And PL1_tipo_bicch(i) <> tipo_bicch.rastremato Then
                    Verif_str_bc_nonprev.Aggiungi(i)
                ElseIf PL9_ver(i).bc_verTr_F1sd_x > PL9_ver(i).bc_verTr_F1rd_x Or
                PL9_ver(i).bc_verTr_Fsd_x > PL9_ver(i).bc_verTr_Frd_x Or
                PL9_ver(i).bc_verTr_Af_ef_circ_tr_x < PL9_ver(i).bc_verTr_Af_ef_circ_tr_ric_x Or
                PL9_ver(i).bc_verPr_NsSd_x > PL9_ver(i).bc_verPr_NsRd_x Or
                PL9_ver(i).bc_verPr_NcSd_x > PL9_ver(i).bc_verPr_NcRd_x Or
                PL9_ver(i).bc_ver_Cer_Fs_x < 1 Or
                PL9_ver(i).bc_verTr_F1sd_y > PL9_ver(i).bc_verTr_F1rd_y Or
                PL9_ver(i).bc_verTr_Fsd_y > PL9_ver(i).bc_verTr_Frd_y Or
                PL9_ver(i).bc_verTr_Af_ef_circ_tr_y < PL9_ver(i).bc_verTr_Af_ef_circ_tr_ric_y Or
                PL9_ver(i).bc_verPr_NsSd_y > PL9_ver(i).bc_verPr_NsRd_y Or
                PL9_ver(i).bc_verPr_NcSd_y > PL9_ver(i).bc_verPr_NcRd_y Or
                PL9_ver(i).bc_ver_Cer_Fs_y < 1 Then
                    Verif_str_bc_nonver.Aggiungi(i)
                ElseIf PL9_ver(i).bc_verTr_F1sd_x <= PL9_ver(i).bc_verTr_F1rd_x And
                PL9_ver(i).bc_verTr_Fsd_x <= PL9_ver(i).bc_verTr_Frd_x And
                PL9_ver(i).bc_verTr_Af_ef_circ_tr_x >= PL9_ver(i).bc_verTr_Af_ef_circ_tr_ric_x And
                PL9_ver(i).bc_verPr_NsSd_x <= PL9_ver(i).bc_verPr_NsRd_x And
                PL9_ver(i).bc_verPr_NcSd_x <= PL9_ver(i).bc_verPr_NcRd_x And
                PL9_ver(i).bc_ver_Cer_Fs_x >= 1 And
                PL9_ver(i).bc_verTr_F1sd_y <= PL9_ver(i).bc_verTr_F1rd_y And
                PL9_ver(i).bc_verTr_Fsd_y <= PL9_ver(i).bc_verTr_Frd_y And
                PL9_ver(i).bc_verTr_Af_ef_circ_tr_y >= PL9_ver(i).bc_verTr_Af_ef_circ_tr_ric_y And
                PL9_ver(i).bc_verPr_NsSd_y <= PL9_ver(i).bc_verPr_NsRd_y And
                PL9_ver(i).bc_verPr_NcSd_y <= PL9_ver(i).bc_verPr_NcRd_y And
                PL9_ver(i).bc_ver_Cer_Fs_y >= 1 Then
                    Verif_str_bc_ver.Aggiungi(i)
                Else
                    Verif_str_bc_nodati.Aggiungi(i)
                End If
            End If
        Next

        ' Beams are handled even when the footing loop found nothing.
        For i = 0 To PL1_n_travi - 1
            ' Stirrup area as two legs of a bar of diameter PL6_tra_staf_phi, scaled by 100 over
            ' the spacing. E.g. phi 8 and spacing 20 give 2 × π × 4² ≈ 100.53, times 5 ≈ 502.65.
            ' It is computed before the type test, and a zero spacing makes it +Infinity.
            Afstaffe = 100.0 / PL9_tra(i).travi_passoS * ((PL6_tra_staf_phi * 0.5) ^ 2 * Math.PI) * 2
            If PL1_tipo_trave(i) = tipo_trave.nessuno Then
                Verif_str_tr_nonprev.Aggiungi(i)
            ElseIf (PL5_DM_ok And Not PL11_Sisma_DM_OK) Or _
                    (PL5_DM_ok And PL11_Sisma_DM_OK And PL11_Sisma_DM_Grado = Sisma_DM_grado.grado_6) Or _
                    (PL5_EC_ok And Not PL11_Sisma_EC_OK) Or _
                    (PL5_NTC_ok And Not PL11_Sisma_NTC_OK) Then
                Verif_str_tr_nonprev.Aggiungi(i)
            ElseIf PL9_tra(i).travi_Afr = 0 Then
                Verif_str_tr_nodati.Aggiungi(i)
            ElseIf Afstaffe > PL9_tra(i).travi_Afstaf Then
                Verif_str_tr_ver.Aggiungi(i)
            ElseIf Afstaffe < PL9_tra(i).travi_Afstaf Then
                Verif_str_tr_nonver.Aggiungi(i)
            Else
                Verif_str_tr_nodati.Aggiungi(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, so a caller using ShowDialog gets Cancel rather than
    ''' Yes or No.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_esci.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Setting DialogResult before Close lets the caller of ShowDialog tell this choice apart
        ' from Button3 and from bt_esci.
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Counterpart of Button2: the caller receives No.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub
End Class
