' Holds the shared state and helper routines for checking a plate-and-bolt connection. This covers
' the fixed limits and material constants, the display settings, the input geometry of the plate,
' bolts, welds and stiffeners, and result arrays sized by NA1_30_MAXSOL. Helper functions derive
' the plate corner and bolt coordinates from the plate width, plate height and edge distances, and
' both the drawing code and the section solver held in pfd1 use them. NA1_50_ver_principale runs
' the checks in a fixed order and stops as soon as any step sets ritorno to 0. Check outcomes are
' flags in NA1_34_ver_msg_attivo, indexed from 1 to NA1_34_ver_msg_nro, and a flag of 2 is
' reported as a failed check.
Imports na101.MA1_modulo
Imports na101.v2d.op_vett_piani_cond
Imports na101.frm.formatta
Partial Module NA1_02_Module1
    ''' <summary>
    ''' NULLOLOC_generico guards the division in NA1_50_fs_. NULLOLOC_geometria decides whether a
    ''' profile segment is drawn as an arc (its radius is non-zero) or as a straight line.
    ''' </summary>
    Private Const NULLOLOC_generico = 1.0E-07
    Private Const NULLOLOC_geometria = 1.0E-07

    Public Const BUL_diametromaxdado = 2.0
    Public Const BUL_diametromindado = 1.732
    Public Const BUL_altezzadado = 0.8
    Public Const BUL_altezzatesta = 0.65

    ''' <summary>
    ''' These bounds size the shared arrays. A VB array declared with bound n has n+1 elements,
    ''' indices 0 to n, so each result array holds NA1_30_MAXSOL+1 load combinations.
    ''' </summary>
    Public Const NA1_30_numeromassimoprofili As Integer = 1200
    Public Const NA1_30_MAXNOD_3D = 100
    Public Const NA1_30_MAXCAS_3D = 100
    Public Const NA1_30_MAXSOL = 3700
    Public Const NA1_30_VER_MAXMESSAGGI = 100
    Public Const NA1_30_VER_MAXCONTROLLIGEOMETRICI = 10
    Public Const NA1_30_PFD_MAXCON = 2
    Public Const NA1_30_PFD_MAXVER = 10
    Public Const NA1_30_PFD_MAXBUL = 5
    Public Const NA1_30_MAX_INCLINAZIONE_ARCARECCIO = 1.0471975511965976

    '----------------------------------------- Modelli materiale
    Public Const NA1_30_YOUNG = 2100000.0

    '----------------------------------------- Conversioni
    Public Const UML = 0.1   ' mm --> cm

'"""""""""""""""""""""""""""""""""""""""""""Configurazione"""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public NA1_34_rel_rtf As Integer
    Public parprote As Integer
    Public pardebug As Integer
    Public DatiCnd As String
'""""""""""""""""""""""""""""""""""""""""""""""Solutore""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public NA1_34_solMod_punses As Integer
    Public NA1_34_solMod_ritorno As Integer
'"""""""""""""""""""""""""""""""""""""""""""""""Databases grafico""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public NA1_33_spazio_elementi_stesso_blocco As Double
    Public NA1_33_distanza_quota_disegno_testo_fuori As Double
    Public NA1_33_distanza_quota_disegno_testo_dentro As Double
    Public NA1_33_spazio_blocchi_diversi As Double
    Public NA1_33_bascarquo As Double
    Public NA1_33_altcarquo As Double
    Public NA1_33_bascartesto As Double
    Public NA1_33_altcartesto As Double
    Public NA1_33_sald_dist_trattini As Double

    Public NA1_33_collin_base As Integer
    Public NA1_33_collin_sald As Integer
    Public NA1_33_collin_bul As Integer
    Public NA1_33_collin_assi As Integer
    Public NA1_33_collin_sezioni As Integer

    Public NA1_33_distanza_quote_multiple As Double
    Public NA1_33_lung_spezza As Double

    Friend dgfd As dbGrafico_cond

    Public NA1_31_nomenodo As String
    Public NA1_31_faz_spe As Double
    Public NA1_31_faz_rientr As Double
    Public NA1_31_faz_lung As Double
    Public NA1_31_faz_alt As Double
    Public NA1_31_faz_incl As Double
    Public NA1_31_pia_spe As Double
    Public NA1_31_pia_larg As Double
    Public NA1_31_pia_alt As Double
    Public NA1_31_nerv_spe As Double
    Public NA1_31_nerv_num As Integer
    Public NA1_31_bul_forauto As Integer
    Public NA1_31_bul_foro As Double
    Public NA1_31_bul_e1 As Double
    Public NA1_31_bul_e2 As Double
    Public NA1_31_sald_lato1 As Double
    Public NA1_31_sald_lato2 As Double
    Public NA1_31_sald_s As Double
    Public NA1_31_sald_tipover As Integer
    Public NA1_31_flan_forze_contatto As Integer
    Public NA1_31_flan_fine_trave As Integer
    Public NA1_31_sol_deltaX_tipo As Integer
    Public NA1_31_sol_deltaX_ass_valore As Double

    Public NA1_34_ver_bul_FvRd As Double
    Public NA1_34_ver_bul_FtRd As Double
    Public NA1_34_ver_anima_punses_com As Integer
    Public NA1_34_ver_anima_punses_tra As Integer
    Public NA1_34_ver_anima_FcwEd As Double
    Public NA1_34_ver_anima_FtwEd As Double
    Public NA1_34_ver_anima_twc As Double
    Public NA1_34_ver_anima_beff_com As Double
    Public NA1_34_ver_anima_beff_tra As Double
    Public NA1_34_ver_anima_omega_com As Double
    Public NA1_34_ver_anima_omega_tra As Double
    Public NA1_34_ver_anima_Ro As Double
    Public NA1_34_ver_anima_lambda_p As Double
    Public NA1_34_ver_anima_FcwcRd As Double
    Public NA1_34_ver_anima_FtwcRd As Double
    Public NA1_34_ver_flangia_leff_emme As Double
    Public NA1_34_ver_flangia_leff_enne As Double
    Public NA1_34_ver_flangia_leff_e0 As Double
    Public NA1_34_ver_flangia_leff_p As Double
    Public NA1_34_ver_flangia_leff_lambda1 As Double
    Public NA1_34_ver_flangia_leff_lambda2 As Double
    Public NA1_34_ver_flangia_leff_emm2 As Double
    Public NA1_34_ver_flangia_leff_alfa As Double
    Public NA1_34_ver_flangia_FT1Rd As Double
    Public NA1_34_ver_flangia_FT2Rd As Double
    Public NA1_34_ver_flangia_FT12Rd As Double
    Public NA1_34_ver_flangia_punses As Integer
    Public NA1_34_ver_flangia_FTEd As Double

    ''' <summary>
    ''' A value of 0 selects a black background and any other value selects white, as read by
    ''' NA1_50_gen_colWinsfondo_.
    ''' </summary>
    Public NA1_34_disattivaclick As Integer = 1
    Public NA1_34_coloresfondo As Integer = 1
    Public NA1_34_inp3d As Integer = 0
    Public NA1_34_vis3d_eseguito As Integer = 0
    Public NA1_31_form_imm_formtext As String = "IMMAGINI"
    Public NA1_31_form_imm_PBattivo As Integer = 0
    Public NA1_31_form_imm_nomfil As String = ""
    Public NA1_34_lettura_dati3D_riuscita As Integer = 1

    Public NA1_32_str3d As New p_leggi3D.LegStr
    Public NA1_32_sez3d As New p_leggi3D.LegSez
    Public NA1_32_orien As New p_leggi3D.LegOri
    Public NA1_32_desast3d As New p_leggi3D.legdesast
    Public NA1_32_desnod3d As New p_leggi3D.legdesnod
    Public NA1_32_casi3d As New p_leggi3D.LegCas

    Public NA1_31_profili_numero As Integer = 0
    Public NA1_31_profili_nome(NA1_30_numeromassimoprofili) As String

    Public re1 As New RL1_relazione_cond
    Public pr1 As New p_genPar.parametri_database
    ''' <summary>
    ''' pfd1 is built once and reused for every run. NA1_50_ver_pfd_piastra_flangia_datiIniziali
    ''' clears its database before refilling the geometry and materials.
    ''' </summary>
    Public pfd1 As New p_calsez.pfd_classePrincipale.PfdEc2(10, 5, 2, 4, 10)
    Public NA1_32_trv As New profili.datiProfilo
    Public NA1_32_arc As New profili.datiProfilo
    Public NA1_32_bul_dati As New BU3_dati
    ''' <summary>
    ''' NA1_32_sol has two entries, 0 and 1. The checks in this module read only entry 0, while
    ''' NA1_50_lascia_solo_min_max_ takes the entry as a parameter.
    ''' </summary>
    Public NA1_32_sol(1) As NA1_20_sol

    ''' <summary>
    ''' Holds 2 x 6 combination indices filled by NA1_50_sol_punmax. NA1_50_lascia_solo_min_max_
    ''' keeps only the combinations listed here.
    ''' </summary>
    Public NA1_34_sol_punmax(1, 5) As Integer

    ''' <summary>
    ''' Bolt results are indexed by combination. In the two-dimensional arrays the second index
    ''' picks one of the four bolts, matching indf 0 to 3 in NA1_50_ver_pfd_calcolo.
    ''' </summary>
    Public NA1_34_ver_bul_FvEd_Ty(NA1_30_MAXSOL) As Double
    Public NA1_34_ver_bul_FvEd_Tz(NA1_30_MAXSOL) As Double
    Public NA1_34_ver_bul_FvEd_Mt(NA1_30_MAXSOL) As Double
    Public NA1_34_ver_bul_FvEd_tot(NA1_30_MAXSOL, 3) As Double
    Public NA1_34_ver_bul_FbRd(1) As Double
    Public NA1_34_ver_bul_FtEd(NA1_30_MAXSOL, 3) As Double
    Public NA1_34_ver_bul_BpRd(1) As Double

    Public NA1_34_bul_valmax(2) As Double, NA1_34_bul_valmin(2) As Double

    ''' <summary>
    ''' Each weld array is indexed by entry 0 or 1, then by combination, then by position 0 to 3.
    ''' </summary>
    Public NA1_34_ver_sal_n_orto(1, NA1_30_MAXSOL, 3) As Double
    Public NA1_34_ver_sal_t_orto(1, NA1_30_MAXSOL, 3) As Double
    Public NA1_34_ver_sal_tau_par(1, NA1_30_MAXSOL, 3) As Double
    Public NA1_34_ver_sal_sigma_orto(1, NA1_30_MAXSOL, 3) As Double
    Public NA1_34_ver_sal_tau_orto(1, NA1_30_MAXSOL, 3) As Double

    Public NA1_32_rif_sald_arcareccio As New SR20_struttura

    Public NA1_34_ver_ani_1ne_sigma(NA1_30_MAXSOL, 4) As Double
    Public NA1_34_ver_ani_1ne_tau(NA1_30_MAXSOL) As Double
    Public NA1_34_ver_ani_1ne_sigid(NA1_30_MAXSOL) As Double

    Public NA1_34_ver_faz_sigma(NA1_30_MAXSOL, 5) As Double
    Public NA1_34_ver_faz_tau(NA1_30_MAXSOL, 5) As Double
    Public NA1_34_ver_faz_sigid(NA1_30_MAXSOL, 5) As Double

    Public NA1_34_ver_flangia_leff_val(7) As Double
    Public NA1_34_ver_flangia_leff_punmin(2) As Integer
    Public NA1_34_ver_flangia_MplRd(2) As Double

    ''' <summary>
    ''' The count starts at 0, so NA1_50_ver_msg_reset clears nothing until NA1_50_ver_msg_imposta
    ''' sets it to 18. Slot 0 of the message arrays is never read.
    ''' </summary>
    Public NA1_34_ver_msg_nro As Integer = 0
    Public NA1_34_ver_msg_attivo(NA1_30_VER_MAXMESSAGGI) As Integer
    Public NA1_34_ver_msg_testo(NA1_30_VER_MAXMESSAGGI) As String

    ''' <summary>
    ''' The picture box colour and the drawing database's background flag are both set from the same
    ''' global, so the screen and the stored drawing agree.
    ''' </summary>
    Public Sub NA1_50_col_impostacolsfondo(ByVal dg1 As dbGrafico_cond, ByVal pBox As System.Windows.Forms.PictureBox)

        pBox.BackColor = NA1_50_gen_colWinsfondo_()
        dg1.dbg_colsfondo = NA1_34_coloresfondo

    End Sub

    Public Function NA1_50_gen_colWinsfondo_() As System.Drawing.Color

        ' Only 0 gives black. Any other value, including the default 1, gives white.
        If NA1_34_coloresfondo = 0 Then
            '----------------------------------------- nero
            NA1_50_gen_colWinsfondo_ = System.Drawing.Color.Black
        Else
            NA1_50_gen_colWinsfondo_ = System.Drawing.Color.White
        End If


    End Function

    Public Sub NA1_50_infomat()

        ' The label joins the two MA4 lookups with a fixed caption that separates them.
        NA1_00_principale.infomat_c.Text = MA4_acc_nome_(-1, 0) & " - Classe Viti " & MA4_viti_nome_(-1, 0)

    End Sub

    Public Sub NA1_50_pnn2_disegno_profilo_I_secco(ByVal dbgrafico As dbGrafico_cond, ByVal datPro As profili.datiProfilo, ByVal collin As Integer, Optional ByVal descrbase As String = "non_presente", Optional ByVal deltaX As Double = 0.0, Optional ByVal deltaY As Double = 0.0)

        Dim nropro As Integer
        Dim nropromemb() As Integer
        Dim zpre(,) As Double
        Dim ypre(,) As Double
        Dim rpre(,) As Double
        Dim descra As String
        Dim zcen As Double
        Dim ycen As Double
        Dim ingombro_x As Double
        Dim ingombro_y As Double
        Dim puncar As Integer

        ' The tables are sized for one profile with 21 entries each, and CreaI reports the real
        ' vertex count in nropromemb(0). The loop reads index puncar+1 up to nropromemb(0), so
        ' that closing entry must be filled too.
        nropro = 1
        ReDim nropromemb(0)
        ReDim zpre(0, 20)
        ReDim ypre(0, 20)
        ReDim rpre(0, 20)

        profili.legProf_cond.CreaI(datPro, 0, nropro, nropromemb, zpre, ypre, rpre)
        For puncar = 0 To nropromemb(0) - 1
            ' With the default base the fourth segment is tagged "non_presente|vertice=3|", which
            ' lets each drawn element be traced back to its vertex.
            descra = descrbase & "|vertice=" & CStr(puncar) & "|"
            ' The signed radius is passed to arco_per_due_punti_e_raggio, but only its absolute
            ' value is stored as the drawn radius.
            If Math.Abs(rpre(0, puncar)) > NULLOLOC_geometria Then
                '--------------------------------------------------------- Arco
                arco_per_due_punti_e_raggio(zpre(0, puncar), ypre(0, puncar), zpre(0, puncar + 1), ypre(0, puncar + 1), rpre(0, puncar), zcen, ycen, ingombro_y, ingombro_x, 1)
                ' The arc centre is computed in profile coordinates and shifted only when stored,
                ' the same way as the line endpoints.
                dbgrafico.aggiungiArco(zcen + deltaX, ycen + deltaY, Math.Abs(rpre(0, puncar)), collin, 0.0, ingombro_y, ingombro_x, descra, 0, 0, 1)
            Else
                '-------------------------------------------------------- Linea
                dbgrafico.aggiungiLinea(zpre(0, puncar) + deltaX, ypre(0, puncar) + deltaY, zpre(0, puncar + 1) + deltaX, ypre(0, puncar + 1) + deltaY, collin, 0.0, descra, 0, 0, 1, System.Drawing.Drawing2D.DashStyle.Solid, "DB grafico")
            End If
        Next puncar

    End Sub

    ''' <summary>
    ''' Runs the geometric checks on their own. The flags are cleared first so failures from an
    ''' earlier run do not reappear, then the check fills nromesver and mesver and the panel routine
    ''' prints them.
    ''' </summary>
    Public Sub NA1_50_pnn2_controlli_geomet_solo_per_pannello()

        Dim nromesver As Integer
        Dim mesver(NA1_30_VER_MAXCONTROLLIGEOMETRICI) As String

        Call NA1_50_ver_msg_reset()
        Call NA1_50_ver_controlli_geometrici(nromesver, mesver)
        Call NA1_50_pnn2_controlli_geometrici(nromesver, mesver)

    End Sub

    ''' <summary>
    ''' Rebuilds the text box from scratch: a header, then the first numero free messages, then a
    ''' failed-checks section if any flag equals 2. The checkbox turns red when that section is
    ''' present and black otherwise.
    ''' </summary>
    Public Sub NA1_50_pnn2_controlli_geometrici(ByRef numero As Integer, ByVal testo As String())

        Dim i As Integer

        NA1_00_principale.TB_contr_geometria_c.Text = "          CONTROLLI GEOMETRICI" & vbCrLf & vbCrLf
        For i = 0 To numero - 1
            NA1_00_principale.TB_contr_geometria_c.Text = NA1_00_principale.TB_contr_geometria_c.Text & testo(i) & vbCrLf
        Next i
        If NA1_50_ver_esiste_almeno_un_messaggio_(2) = 1 Then
            NA1_00_principale.CB_contr_geometria_c.ForeColor = System.Drawing.Color.Red
            NA1_00_principale.TB_contr_geometria_c.Text = NA1_00_principale.TB_contr_geometria_c.Text & vbCrLf & _
                           "         VERIFICHE NON SUPERATE" & vbCrLf & vbCrLf
            For i = 1 To NA1_34_ver_msg_nro
                If NA1_34_ver_msg_attivo(i) = 2 Then
                    ' Each failed entry is the flag index formatted by formatta2_, then ") ", then
                    ' the matching text from NA1_34_ver_msg_testo.
                    NA1_00_principale.TB_contr_geometria_c.Text = NA1_00_principale.TB_contr_geometria_c.Text & formatta2_(i, "(FD_02)(NP_1)", 1.0) & ") "
                    NA1_00_principale.TB_contr_geometria_c.Text = NA1_00_principale.TB_contr_geometria_c.Text & NA1_34_ver_msg_testo(i) & vbCrLf
                End If
            Next i
        Else
            NA1_00_principale.CB_contr_geometria_c.ForeColor = System.Drawing.Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Thins solution set db1 down to the combinations referenced by NA1_34_sol_punmax. Walking
    ''' from the last index to the first means any renumbering done by NA1_50_sol_elimina touches
    ''' only indices already visited. The list is rebuilt at the end so it matches the kept
    ''' combinations' current positions.
    ''' </summary>
    Public Sub NA1_50_lascia_solo_min_max_(ByVal db1 As Integer)

        Dim puncam As Integer
        Dim pm As Integer
        Dim indpm As Integer

        Call NA1_50_sol_punmax(db1)
        For puncam = NA1_32_sol(db1).Numero - 1 To 0 Step -1
            For pm = 0 To 1
                For indpm = 0 To 5
                    If NA1_34_sol_punmax(pm, indpm) = puncam Then
                        ' A match in any of the 12 slots jumps straight to Next, so that
                        ' combination is skipped and not deleted.
                        GoTo esci
                    End If
                Next indpm
            Next pm
            '--------------------------------------------------------------------- Punto da eliminare
            Call NA1_50_sol_elimina(db1, puncam)
esci:   Next puncam
        Call NA1_50_sol_punmax(db1)

    End Sub

    ''' <summary>
    ''' In automatic mode (argument 1, or -1 when NA1_31_bul_forauto is 1) the hole is the nominal
    ''' diameter plus 1 up to 14, plus 2 above 14 up to 24, and plus 3 above 24. For example, 16
    ''' gives 18 and 27 gives 30. Any other mode returns the stored NA1_31_bul_foro.
    ''' </summary>
    Public Function NA1_50_bul_foro_(Optional ByVal automatico As Integer = -1) As Double

        If automatico = -1 Then
            automatico = NA1_31_bul_forauto
        End If
        If automatico = 1 Then
            '--------------------------------------------- Automatico
            If NA1_32_bul_dati.dianom_(-1) <= 14.0 Then
                NA1_50_bul_foro_ = NA1_32_bul_dati.dianom_(-1) + 1.0
            ElseIf NA1_32_bul_dati.dianom_(-1) > 14.0 And NA1_32_bul_dati.dianom_(-1) <= 24.0 Then
                NA1_50_bul_foro_ = NA1_32_bul_dati.dianom_(-1) + 2.0
            ElseIf NA1_32_bul_dati.dianom_(-1) > 24.0 Then
                NA1_50_bul_foro_ = NA1_32_bul_dati.dianom_(-1) + 3.0
            End If
        Else
            NA1_50_bul_foro_ = NA1_31_bul_foro
        End If

    End Function

    ''' <summary>
    ''' Plate corners are numbered around the plate centre: 0 top-left, 1 top-right, 2 bottom-right,
    ''' 3 bottom-left. Z comes from the width and Y from the height.
    ''' </summary>
    Public Function NA1_50_vertici_pia_Z_(ByVal punver As Integer) As Double

        If punver = 0 Or punver = 3 Then
            '------------------------- Lato sinistro
            NA1_50_vertici_pia_Z_ = -NA1_31_pia_larg / 2
        Else
            '------------------------- Lato destro
            NA1_50_vertici_pia_Z_ = NA1_31_pia_larg / 2
        End If

    End Function

    Public Function NA1_50_vertici_pia_Y_(ByVal punver As Integer) As Double

        If punver = 0 Or punver = 1 Then
            '------------------------- Lato in alto
            NA1_50_vertici_pia_Y_ = NA1_31_pia_alt / 2
        Else
            '------------------------- Lato in basso
            NA1_50_vertici_pia_Y_ = -NA1_31_pia_alt / 2
        End If

    End Function

    ''' <summary>
    ''' Bolts use the same corner numbering, set in from the plate edges by NA1_31_bul_e1 in Z and
    ''' NA1_31_bul_e2 in Y. For example, width 200 with e1 40 gives Z = -60 for bolts 0 and 3 and
    ''' +60 for bolts 1 and 2.
    ''' </summary>
    Public Function NA1_50_coord_bul_Z_(ByVal punbul As Integer) As Double

        If punbul = 0 Or punbul = 3 Then
            'punbul = 0 or 3
            NA1_50_coord_bul_Z_ = -(NA1_31_pia_larg / 2 - NA1_31_bul_e1)
        Else
            'punbul = 1 or 2
            NA1_50_coord_bul_Z_ = NA1_31_pia_larg / 2 - NA1_31_bul_e1
        End If

    End Function
    Public Function NA1_50_coord_bul_Y_(ByVal punbul As Integer) As Double

        If punbul = 0 Or punbul = 1 Then
            'punbul = 0 or 1
            NA1_50_coord_bul_Y_ = NA1_31_pia_alt / 2 - NA1_31_bul_e2
        Else
            'punbul = 2 or 3
            NA1_50_coord_bul_Y_ = -(NA1_31_pia_alt / 2 - NA1_31_bul_e2)
        End If

    End Function

    ''' <summary>
    ''' Computes Area - 2·b·e + (a + 2R)·e. The linear fields are scaled by UML, but Area is used
    ''' as-is, so it must already be in the squared converted unit. Example: Area 28.5, b 100, e
    ''' 8.5, a 5.6, R 12 gives 28.5 - 17 + 2.516 = 14.016.
    ''' </summary>
    Public Function NA1_50_pro_I_area_taglio_anima_(ByVal profilo As profili.datiProfilo) As Double
        '------------------------------------------------------------- Area secondo formulario acciai vol. 2
        NA1_50_pro_I_area_taglio_anima_ = profilo.Area - 2.0 * profilo.b * UML * profilo.e * UML + (profilo.a + 2.0 * profilo.R) * UML * profilo.e * UML

    End Function

    ''' <summary>
    ''' The default report name is the base of the node name, then an underscore, then the
    ''' ge2_INIFILE text.
    ''' </summary>
    Public Function NA1_50_nomefile_default_rel_() As String

        NA1_50_nomefile_default_rel_ = VarBan.VarieBanali.nomebase_(NA1_31_nomenodo, 0) & "_" & p_gest.gest.Gestionale.ge2_INIFILE

    End Function

    ''' <summary>
    ''' Returns |numeratore/denominatore|, so (-5, 2) gives 2.5. A divisor with magnitude below 1e-7
    ''' returns the sentinel 999 instead of dividing.
    ''' </summary>
    Public Function NA1_50_fs_(ByVal numeratore As Double, ByVal denominatore As Double) As Double

        If Math.Abs(denominatore) < NULLOLOC_generico Then
            NA1_50_fs_ = 999
        Else
            NA1_50_fs_ = Math.Abs(numeratore / denominatore)
        End If

    End Function

    ''' <summary>
    ''' Clears the flags 1 to NA1_34_ver_msg_nro but keeps the texts and the count.
    ''' </summary>
    Public Sub NA1_50_ver_msg_reset()

        Dim i As Integer

        For i = 1 To NA1_34_ver_msg_nro
            NA1_34_ver_msg_attivo(i) = 0
        Next i

    End Sub

    ''' <summary>
    ''' Sets all six result icons to "verificato" before a new run. The later checks can then change
    ''' only the icons of checks that fail.
    ''' </summary>
    Public Sub NA1_50_ver_icone_reset()

        NA1_00_verifiche.PB_ver_bul.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        NA1_00_verifiche.PB_ver_sald_faz_inf.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        NA1_00_verifiche.PB_ver_sald_faz_sup.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        NA1_00_verifiche.PB_ver_faz.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        NA1_00_verifiche.PB_ver_anima.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        NA1_00_verifiche.PB_ver_flangia.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")

    End Sub

    ''' <summary>
    ''' Slots 1 to 18 are fixed identifiers for each check, and the count set here bounds every loop
    ''' over the flags.
    ''' </summary>
    Public Sub NA1_50_ver_msg_imposta()

        NA1_34_ver_msg_nro = 18
        NA1_34_ver_msg_testo(1) = "Presenza combinata di trazione e taglio [4.2.8.1.1 (4.2.65)]"
        NA1_34_ver_msg_testo(2) = "Trazione massima bulloni [4.2.8.1.1 (4.2.65)]"
        NA1_34_ver_msg_testo(3) = "Rifollamento della piastra [4.2.8.1.1 (4.2.61)]"
        NA1_34_ver_msg_testo(4) = "Punzonamento della piastra [4.2.8.1.1 (4.2.64)]"
        NA1_34_ver_msg_testo(5) = "Resistenza saldatura fazzoletti [4.2.8.2.4 (4.2.75)]"
        NA1_34_ver_msg_testo(6) = "Resistenza saldatura fazzoletti-condizione 1 [4.2.8.2.4 (4.2.78)]"
        NA1_34_ver_msg_testo(7) = "Resistenza saldatura fazzoletti-condizione 2 [4.2.8.2.4 (4.2.79)]"
        NA1_34_ver_msg_testo(8) = "Resistenza fazzoletti [4.2.4.1.2 (4.2.5)]"
        NA1_34_ver_msg_testo(9) = "Compressione sull'anima della trave [EC3-1-8 6.2.6.2]"
        NA1_34_ver_msg_testo(10) = "Flessione della flangia della trave [EC3-1-8 6.2.4]"
        NA1_34_ver_msg_testo(11) = "Pressoflessione anima trave con una nervatura"
        NA1_34_ver_msg_testo(12) = "Distanza del foro dall'estremita' (direzione z) [NTC08-Tabella 4.2.XIII]"
        NA1_34_ver_msg_testo(13) = "Distanza del foro dall'estremita' (direzione y) [NTC08-Tabella 4.2.XIII]"
        NA1_34_ver_msg_testo(14) = "Interasse tra i fori (direzione y) [NTC08-Tabella 4.2.XIII]"
        NA1_34_ver_msg_testo(15) = "Buona norma per saldature: 0.5t < spessore < t [Costruzioni in acciaio - Benedetto Cordova]"
        NA1_34_ver_msg_testo(16) = "Buona norma per nervature: spessore > min(tw ; 10mm) [NTC08 7.5.6]"
        NA1_34_ver_msg_testo(17) = "Buona norma per nervature: spessore > spessore fazzoletti [Teor. e pratica delle strutt. in acciaio - Vincenzo Nunziata]"
        NA1_34_ver_msg_testo(18) = "Diametro foro incompatibile con bullone [EN 1090-2]"

    End Sub

    ''' <summary>
    ''' With cosa = -1 this returns 1 if any flag is non-zero. Otherwise it returns 1 only if some
    ''' flag equals cosa, and 0 if none does. For example, flags {0, 2, 1} give 1 for cosa 1 and 0
    ''' for cosa 3.
    ''' </summary>
    Public Function NA1_50_ver_esiste_almeno_un_messaggio_(Optional ByVal cosa As Integer = -1) As Integer

        Dim i As Integer

        For i = 1 To NA1_34_ver_msg_nro

            If (NA1_34_ver_msg_attivo(i) <> 0 And cosa = -1) Or NA1_34_ver_msg_attivo(i) = cosa Then

                NA1_50_ver_esiste_almeno_un_messaggio_ = 1
                Exit Function

            End If

        Next i
        NA1_50_ver_esiste_almeno_un_messaggio_ = 0

    End Function

#Region "Verifiche"

    '*********************************************************************************************
    '*                                                                                           *
    '*                                   VERIFICHE                                               *
    '*                                                                                           *
    '*********************************************************************************************

    Public Sub NA1_50_ver_pfd_calcolo(ByRef ritorno As Integer)

        Dim puncam As Integer
        Dim indf As Integer
        Dim puncomp As Integer
        Dim FTEd As Double
        Dim Nr As Double

        '-------------------------------------------------------- Dati iniziali
        Call NA1_50_ver_pfd_piastra_flangia_datiIniziali(ritorno)
        ' If the solver data cannot be set up, both passes are skipped.
        If ritorno = 0 Then Exit Sub

        '---------------------- Ciclo di calcoli
        For puncam = 0 To NA1_32_sol(0).Numero - 1
            '------------------------------------------------------------------ Itearzione
            Call NA1_50_ver_pfd_iterazioni(NA1_32_sol(0).MomZ(puncam), NA1_32_sol(0).MomY(puncam), NA1_32_sol(0).Nr(puncam), ritorno)
            ' For each combination this loads MomZ, MomY and Nr into pfd1, solves, and stores the
            ' tension of each of the four bolts in NA1_34_ver_bul_FtEd(puncam, 0..3).
            pfd1.Ec2_calcolodeformazioni(1)
            '-------------------------------------------------- Calcolo della forza sui ferri
            For indf = 0 To 3
                '-------------------------------------------------------------- forze di trazione
                NA1_34_ver_bul_FtEd(puncam, indf) = pfd1.utl_ForzaFerro_(indf)
            Next indf

        Next puncam

        ' The second pass keeps the single largest bolt tension over all combinations and bolts,
        ' together with its combination. puncomp makes the first value be taken whatever its sign.
        puncomp = 0
        For puncam = 0 To NA1_32_sol(0).Numero - 1
            '------------------------------------------------------------------ trazione
            If NA1_31_nerv_num = 0 And NA1_32_sol(0).Nr(puncam) < 0 Then
                ' Without stiffeners a negative axial force is set to zero, but only in this pass;
                ' the first pass used the raw value.
                Nr = 0.0
            Else
                Nr = NA1_32_sol(0).Nr(puncam)
            End If

            '------------------------------------------------------------------ Itearzione
            Call NA1_50_ver_pfd_iterazioni(NA1_32_sol(0).MomZ(puncam), NA1_32_sol(0).MomY(puncam), Nr, ritorno)
            pfd1.Ec2_calcolodeformazioni(1)
            For indf = 0 To 3
                '-------------------------------------------------------------- forze di trazione
                FTEd = pfd1.utl_ForzaFerro_(indf)
                ' Bolt tensions of 3, 7 and 5 leave FTEd at 7, with punses pointing to the
                ' combination that gave 7.
                If puncomp = 0 OrElse NA1_34_ver_flangia_FTEd < FTEd Then
                    NA1_34_ver_flangia_FTEd = FTEd
                    NA1_34_ver_flangia_punses = puncam
                    puncomp = 1
                End If
            Next indf

        Next puncam

    End Sub

    ''' <summary>
    ''' Loads one four-vertex polygon for the plate and four bolt points, with all coordinates
    ''' converted by UML and all initial deformations set to zero.
    ''' </summary>
    Public Sub NA1_50_ver_pfd_piastra_flangia_geometria(ByRef ritorno As Integer)

        Dim punver As Integer
        Dim indf As Integer

        ritorno = 1
        pfd1.nrocon_ec2 = 1
        ' The plate links to material 0 and the bolts to material 1, the same indices used when
        ' the materials are inserted in NA1_50_ver_pfd_materiali_e_generici.
        pfd1.punmaa_ec2(0) = 0
        pfd1.nrover_ec2(0) = 4
        For punver = 0 To pfd1.nrover_ec2(0) - 1
            pfd1.zsez_ec2(0, punver) = NA1_50_vertici_pia_Z_(punver) * UML
            pfd1.ysez_ec2(0, punver) = NA1_50_vertici_pia_Y_(punver) * UML
        Next punver
        ' The polygon is closed by repeating vertex 0 at index nrover_ec2(0).
        pfd1.zsez_ec2(0, pfd1.nrover_ec2(0)) = pfd1.zsez_ec2(0, 0)
        pfd1.ysez_ec2(0, pfd1.nrover_ec2(0)) = pfd1.ysez_ec2(0, 0)
        For indf = 1 To 3
            pfd1.defima_ec2(0, indf) = 0.0
        Next indf
        '--------------------------------------------------------- Piastra - Viti
        pfd1.nrofer_ec2 = 4
        For indf = 0 To pfd1.nrofer_ec2 - 1
            pfd1.zfer_ec2(indf) = NA1_50_coord_bul_Z_(indf) * UML
            pfd1.yfer_ec2(indf) = NA1_50_coord_bul_Y_(indf) * UML
            pfd1.afer_ec2(indf) = NA1_32_bul_dati.Ares_(-1)
            pfd1.punmaf_ec2(indf) = 1
            pfd1.puncof_ec2(indf) = 0
            pfd1.defimf_ec2(indf) = 0.0
        Next indf

    End Sub

    ''' <summary>
    ''' Inserts material 0 with Utl_InserMaterElastCompress and material 1 with
    ''' Utl_InserMaterElastico, both using NA1_30_YOUNG and limits of 0.01. Tolerances 1 and 2 scale
    ''' tolerance 3 by the section height and width.
    ''' </summary>
    Public Sub NA1_50_ver_pfd_materiali_e_generici(ByRef ritorno As Integer)

        ritorno = 1
        pfd1.npnt_ec2 = 0
        pfd1.msgerr_ec2 = 1
        pfd1.tipoflex_ec2 = 0
        pfd1.tolsol_ec2(3) = UML
        pfd1.tolsol_ec2(1) = pfd1.tolsol_ec2(3) * pfd1.utl_altezzaSezione_()
        pfd1.tolsol_ec2(2) = pfd1.tolsol_ec2(3) * pfd1.utl_larghezzaSezione_()
        '-------------------------------------------------------------- Materiali
        pfd1.nromat_ec2 = 2
        pfd1.Utl_InserMaterElastCompress(-0.01, NA1_30_YOUNG, 0, "elastico_solocompressione")
        pfd1.Utl_InserMaterElastico(-0.01, 0.01, NA1_30_YOUNG, 1, "elastico_trazioneecompressione")

    End Sub

    ''' <summary>
    ''' The order is: clear, load geometry, then load materials. The materials step reads the
    ''' section height and width for its tolerances, so the geometry must already be loaded.
    ''' </summary>
    Public Sub NA1_50_ver_pfd_piastra_flangia_datiIniziali(ByRef ritorno As Integer)

        ritorno = 1
        Call pfd1.utl_annullaDataBase()
        Call NA1_50_ver_pfd_piastra_flangia_geometria(ritorno)
        If ritorno = 0 Then Exit Sub
        Call NA1_50_ver_pfd_materiali_e_generici(ritorno)
        If ritorno = 0 Then Exit Sub

    End Sub

    ''' <summary>
    ''' Only stores the three actions in solage_ec2 slots 1 to 3. The solve happens when the caller
    ''' runs Ec2_calcolodeformazioni next.
    ''' </summary>
    Public Sub NA1_50_ver_pfd_iterazioni(ByVal MomZ As Double, ByVal MomY As Double, ByVal Norm As Double, ByRef ritorno As Integer)

        pfd1.solage_ec2(1) = MomZ
        pfd1.solage_ec2(2) = MomY
        pfd1.solage_ec2(3) = Norm

    End Sub

    Public Sub NA1_50_ver_principale(ByVal dadove As Integer, ByRef ritorno As Integer)

        Call NA1_50_ver_icone_reset()
        Call NA1_50_ver_msg_reset()
        ' Reset runs before the texts are set, so it clears flags up to the previous run's count.
        ' On a first run the count is 0 and the flags are still at their default of 0.
        Call NA1_50_ver_msg_imposta()

        '---------------------------------------- Verifiche bulloni
        Call NA1_50_ver_bul_Rd(ritorno)
        If ritorno = 0 Then Exit Sub

        ' This step takes no ritorno, so the sequence always continues past it.
        Call NA1_50_ver_bul_Fved()

        '----------------------------------------- Calcola FTed con pfd
        Call NA1_50_ver_pfd_calcolo(ritorno)
        If ritorno = 0 Then Exit Sub

        '--------------------------------------- Preparazione verifiche
        Call NA1_50_ver_saldature_piastra(ritorno)
        If ritorno = 0 Then Exit Sub

        '----------------------------------------------- Verifica saldatura arcareccio
        Call NA1_50_ver_saldature_arcareccio(ritorno)
        If ritorno = 0 Then Exit Sub

        Call NA1_50_ver_fazzoletti(ritorno)
        If ritorno = 0 Then Exit Sub

        ' The stiffener count picks the branch. The flange check runs for 0, 1 or 2 stiffeners,
        ' the web check only for 0 or 1, and any other count skips both.
        If NA1_31_nerv_num = 0 Then
            '----------------------------------------------- Verifica anima senza nervature
            NA1_50_ver_anima_no_nervature(ritorno)
            If ritorno = 0 Then Exit Sub
            NA1_50_ver_flangia_principale(ritorno)
            If ritorno = 0 Then Exit Sub
        End If

        If NA1_31_nerv_num = 1 Then
            '----------------------------------------------- Verifica anima con una nervatura
            NA1_50_ver_anima_una_nervatura(ritorno)
            If ritorno = 0 Then Exit Sub
            NA1_50_ver_flangia_principale(ritorno)
            If ritorno = 0 Then Exit Sub
        End If

        If NA1_31_nerv_num = 2 Then
            '------------------------------------------------- Verifica flangia senza nevatura in mezzeria
            NA1_50_ver_flangia_principale(ritorno)
            If ritorno = 0 Then Exit Sub

        End If

        '--------------------------------------------- Scrive il risultato su file esterno
        Call NA1_50_ver_scriviRis(dadove, ritorno)
        ' The written temporary file is loaded into the rich text box only when writing succeeded
        ' and the call came with dadove 0.
        If ritorno <> 0 And dadove = 0 Then

            '------------------------ Legge il file scritto su disco ed inseriscilo nel rtf
            NA1_00_verifiche.RT_verifiche.LoadFile(re1.RL5_nomefile_tmp_(-1))

        End If

    End Sub


#End Region


End Module
