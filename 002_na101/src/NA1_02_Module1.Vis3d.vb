' Builds the 3D scene of a bolted plate joint and hands it to an external viewer. It resets the
' visualisation database, then adds four bolts, the base plate, two gussets with their welds, an
' inclined purlin, a beam and optional stiffeners with their welds. Each section is inserted
' first, its pointer is read back, and extrusions then reference that pointer. The ritorno flag is
' checked after every call, and any zero jumps to finetutto, which resets the database so no
' half-built scene is left behind. On success the database is saved and, by default, the viewer
' program is started on the saved file.
Imports na101.VarBan.VarieBanali
Imports na101.v3d.VettoriSpazio_cond
Imports p_gest.gest

Partial Module NA1_02_Module1

    ''' <summary>
    ''' lanciavis3d defaults to 1, which starts the viewer after saving; any other value only saves.
    ''' On return, ritorno is 0 if any step failed; otherwise it holds the value left by the save.
    ''' </summary>
    Public Sub NA1_50_vis3d_riempidatabase(ByRef ritorno As Integer, Optional ByVal lanciavis3d As Integer = 1)

        ' The input file name is fetched once and used for both the save and the viewer's command
        ' line, so the two always refer to the same file.
        Dim vis3d_na_nomefileINP As String = vis3d_na_50_nomefile_()

        '=============================================================================================================
        '=============================================================================================================

        Dim puntSezFaz As Integer = -1
        ' Stays -1 unless both gussets have no set-back (NA1_31_faz_rientr <= 0). It is read only
        ' in that same case, so the -1 is never passed to an extrusion.
        Dim puntSezSaldaturaFaz As Integer = -1
        Dim puntSezSaldaturaSemicilindro As Integer = -1


        ' Starts at 1 so the failure checks pass until some call reports 0.
        ritorno = 1

        ' The database must be emptied before anything is inserted; otherwise objects from an
        ' earlier run would stay in the scene.
        vis3d_db_50_reset(5, 40, 5, "non_definito")



        Dim x1faz As Double
        Dim y1faz As Double
        Dim zfaz As Double


        ' Bolts sit at the plate corners, inset by the edge distances. For example, pia_alt 200
        ' and bul_e2 40 give x = ±60.
        x1faz = NA1_31_pia_alt / 2 - NA1_31_bul_e2
        y1faz = NA1_31_pia_larg / 2 - NA1_31_bul_e1

        ' The plate's top face. Gussets and their base welds stand on this height.
        zfaz = NA1_31_pia_spe


        Dim zbul As Double
        ' Each array has three elements (indices 0 to 2), holding X, Y and Z.
        Dim bulpostmp(2), bulposrtmp(2) As Double
        Dim puntogural As Integer = -1
        Dim puntogurfl As Integer = -1
        Dim puntobulone As Integer = -1

        ' The beam's top sits at z = 0, so -trv.e is the underside of its top flange. Each bolt
        ' therefore runs from the plate top down through the flange.
        zbul = -NA1_32_trv.e

        bulpostmp(0) = x1faz
        bulpostmp(1) = y1faz
        bulpostmp(2) = zfaz

        bulposrtmp(0) = bulpostmp(0)
        bulposrtmp(1) = bulpostmp(1)
        bulposrtmp(2) = zbul

        ' The first bolt goes at the (+x, +y) corner. The next three calls change only X and Y,
        ' going round (+,-), (-,-) and (-,+). Z is kept from these first assignments.
        Call vis3d_na_50_oggetto_inserisci_bullone(NA1_32_bul_dati.dianom_(-1), bulpostmp, bulposrtmp, ritorno, "bullone", puntogural, puntogurfl, puntobulone)
        If ritorno = 0 Then GoTo finetutto


        bulpostmp(0) = x1faz
        bulpostmp(1) = -y1faz

        bulposrtmp(0) = bulpostmp(0)
        bulposrtmp(1) = bulpostmp(1)

        Call vis3d_na_50_oggetto_inserisci_bullone(NA1_32_bul_dati.dianom_(-1), bulpostmp, bulposrtmp, ritorno, "bullone", puntogural, puntogurfl, puntobulone)
        If ritorno = 0 Then GoTo finetutto


        bulpostmp(0) = -x1faz
        bulpostmp(1) = -y1faz

        bulposrtmp(0) = bulpostmp(0)
        bulposrtmp(1) = bulpostmp(1)

        Call vis3d_na_50_oggetto_inserisci_bullone(NA1_32_bul_dati.dianom_(-1), bulpostmp, bulposrtmp, ritorno, "bullone", puntogural, puntogurfl, puntobulone)
        If ritorno = 0 Then GoTo finetutto

        bulpostmp(0) = -x1faz
        bulpostmp(1) = y1faz

        bulposrtmp(0) = bulpostmp(0)
        bulposrtmp(1) = bulpostmp(1)

        Call vis3d_na_50_oggetto_inserisci_bullone(NA1_32_bul_dati.dianom_(-1), bulpostmp, bulposrtmp, ritorno, "bullone", puntogural, puntogurfl, puntobulone)
        If ritorno = 0 Then GoTo finetutto


        '-----------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------
        '############################################################################################################
        ' Piastra.

        '----- Fondo. -----
        Call vis3d_db_50_sezione_inserisci_rettangolo(vis3d_db_31_sezioni_numero, NA1_31_pia_larg, NA1_31_pia_alt, ritorno, "piastra")

        If ritorno = 0 Then GoTo finetutto

        puntSezFaz = vis3d_db_50_sezione_puntatore_(ritorno)

        ' The plate is a larg × alt rectangle, extruded from the origin straight up by its
        ' thickness. Its top therefore coincides with zfaz.
        Dim estr_parOriginePiastra(2) As Double ' X, Y, Z.
        Dim estr_parVettorePiastra(2) As Double

        estr_parOriginePiastra(0) = 0
        estr_parOriginePiastra(1) = 0
        estr_parOriginePiastra(2) = 0

        estr_parVettorePiastra(0) = 0
        estr_parVettorePiastra(1) = 0
        estr_parVettorePiastra(2) = NA1_31_pia_spe

        Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, estr_parOriginePiastra, estr_parVettorePiastra, VIS3D_NA_30_PIA_COLORE, "piastra", ritorno, -1, 1, 1, 0, 0, 0, 0)

        If ritorno = 0 Then GoTo finetutto

        '############################################################################################################
        '############################################################################################################
        ' Fazzoletto.

        Dim P0(2), P1(2), P2(2), P3(2) As Double

        '----- Fondo. -----
        P0(0) = -NA1_31_faz_lung / 2
        P0(1) = 0

        ' The gusset profile lies in the X-Y plane of the section. Its base has length faz_lung,
        ' the right edge has height faz_alt, and the left edge is lower by faz_lung·tan(incl), so
        ' the top edge follows the incline. For example, length 200, height 150 and incl 10° give
        ' a left height of about 114.7.
        P1(0) = P0(0)
        P1(1) = NA1_31_faz_alt - NA1_31_faz_lung * Math.Tan(angoloDaGradiARad_(NA1_31_faz_incl))

        P2(0) = NA1_31_faz_lung / 2
        P2(1) = NA1_31_faz_alt

        P3(0) = P2(0)
        P3(1) = P0(1)
        Call vis3d_db_50_sezione_inserisci_quadrilatero(vis3d_db_31_sezioni_numero, P0, P1, P2, P3, 1003, ritorno, "fazzoletto")

        If ritorno = 0 Then GoTo finetutto

        ' Read right after insertion so it refers to the gusset section just added. puntSezFaz is
        ' reused later for other sections.
        puntSezFaz = vis3d_db_50_sezione_puntatore_(ritorno) ' riferito alla sezione.

        If ritorno = 0 Then GoTo finetutto

        Dim y1, y2 As Double

        ' The left gusset spans the thickness faz_spe, with its outer face at arc.b/2 minus the
        ' set-back. For example, arc.b 100, rientr 0 and spe 10 give y from 50 to 40. Start and
        ' end points share x and z, so the extrusion runs along y.
        y1 = NA1_32_arc.b / 2 - NA1_31_faz_rientr
        y2 = NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr

        Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {0, y1, zfaz}, New Double() {0, y2, zfaz}, VIS3D_NA_30_FAZ_COLORE, "fazzoletto sx", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto

        ' The right gusset is the mirror image of the left one in y, e.g. from -40 to -50 with the
        ' numbers above.
        y1 = -(NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr)
        y2 = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)

        Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {0, y1, zfaz}, New Double() {0, y2, zfaz}, VIS3D_NA_30_FAZ_COLORE, "fazzoletto dx", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto

        '############################################################################################################
        ' Saldature.
        Call vis3d_db_50_sezione_inserisci_quarto_di_cerchio(vis3d_db_31_sezioni_numero, NA1_31_sald_lato1, ritorno, "saldatura_faz")
        ' A quarter-circle weld section with leg sald_lato1, reused by all base welds and by the
        ' inner top welds.
        If ritorno = 0 Then GoTo finetutto

        puntSezSaldaturaFaz = vis3d_db_50_sezione_puntatore_(ritorno)
        If ritorno = 0 Then GoTo finetutto

        '--- In verticale lungo il fazzoletto. ---

        Dim estr_parOrigineSaldatura(2) As Double ' X, Y, Z.
        Dim estr_parVettoreSaldatura(2) As Double

        ' Base welds run along x over the full gusset length at plate-top height. This first one
        ' is on the left gusset's outer face.
        estr_parOrigineSaldatura(0) = -NA1_31_faz_lung / 2
        estr_parOrigineSaldatura(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
        estr_parOrigineSaldatura(2) = zfaz


        estr_parVettoreSaldatura(0) = NA1_31_faz_lung / 2
        estr_parVettoreSaldatura(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
        estr_parVettoreSaldatura(2) = zfaz

        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura uno", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto

        ' The left gusset's inner face. The 90 rotation turns the quarter circle so it points into
        ' the opposite corner.
        estr_parOrigineSaldatura(1) = NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr
        estr_parVettoreSaldatura(1) = NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr
        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura due", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto

        ' The right gusset's inner face and then its outer face (below). The rotations alternate 0
        ' and 90 to match each face's side.
        estr_parOrigineSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr)
        estr_parVettoreSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr)
        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura tre", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto


        estr_parOrigineSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
        estr_parVettoreSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura quattro", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto

        '--- Semicerchio. ---

        If NA1_31_faz_rientr <= 0 Then

            ' A semicircle section is added only when there is no set-back. Otherwise the outer
            ' top welds reuse the quarter circle, and no extra section is inserted.
            Call vis3d_db_50_sezione_inserisci_semicerchio(vis3d_db_31_sezioni_numero, NA1_31_sald_lato1, ritorno, "saldatura")
            If ritorno = 0 Then GoTo finetutto

            puntSezSaldaturaSemicilindro = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then GoTo finetutto
        End If

        ' puntSezFaz now selects the section for the two outer-face top welds ("cinque" and
        ' "otto"). The inner faces always use the quarter circle.
        If NA1_31_faz_rientr <= 0 Then
            puntSezFaz = puntSezSaldaturaSemicilindro
        Else
            puntSezFaz = puntSezSaldaturaFaz
        End If


        ' Top welds follow the sloped gusset edge. The start z matches the gusset's lower left
        ' corner and the end z matches its upper right corner, both lifted by zfaz.
        estr_parOrigineSaldatura(0) = -NA1_31_faz_lung / 2
        estr_parOrigineSaldatura(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
        estr_parOrigineSaldatura(2) = zfaz + NA1_31_faz_alt - NA1_31_faz_lung * Math.Tan(angoloDaGradiARad_(NA1_31_faz_incl))


        estr_parVettoreSaldatura(0) = NA1_31_faz_lung / 2
        estr_parVettoreSaldatura(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
        estr_parVettoreSaldatura(2) = zfaz + NA1_31_faz_alt

        ' The semicircle is placed unrotated; the quarter circle is rotated 270 to sit on the
        ' outer face.
        If NA1_31_faz_rientr <= 0 Then
            Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura cinque", ritorno, -1, 1, 1, 0, 0, 0, 0)
            If ritorno = 0 Then GoTo finetutto
        Else
            Call vis3d_db_50_estruso_inserisci(puntSezFaz, 270, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura cinque", ritorno, -1, 1, 1, 0, 0, 0, 0)
            If ritorno = 0 Then GoTo finetutto
        End If

        ' The inner faces use the quarter circle, rotated 180 and 270, on the left and right
        ' gusset respectively.
        estr_parOrigineSaldatura(1) = (NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr)
        estr_parVettoreSaldatura(1) = (NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr)
        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura sei", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto

        estr_parOrigineSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr)
        estr_parVettoreSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_spe - NA1_31_faz_rientr)
        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura sette", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto


        estr_parOrigineSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
        estr_parVettoreSaldatura(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
        Call vis3d_db_50_estruso_inserisci(puntSezFaz, 180, estr_parOrigineSaldatura, estr_parVettoreSaldatura, VIS3DNA_30_SAL_COLORE, "saldatura otto", ritorno, -1, 1, 1, 0, 0, 0, 0)
        If ritorno = 0 Then GoTo finetutto

        '############################################################################################################
        ' Trave/Arcareccio.
        Dim lung_inizi As Double
        ' Both lengths stay 0 if the profile name matches neither group. The first group is tested
        ' first, so a name matching both (any name containing "M" or "W") takes the factor 3.
        ' Contains is case-sensitive.
        Dim lung_add_bull2 As Double

        If NA1_32_trv.Nome.Contains("IPE") Or NA1_32_trv.Nome.Contains("HL") Or NA1_32_trv.Nome.Contains("HX") Or NA1_32_trv.Nome.Contains("M") Or NA1_32_trv.Nome.Contains("W") Then
            ' For example, an IPE profile with trv.b 100 and pia_larg 200 gives a purlin drawn 300
            ' long and a beam drawn 600 long.
            lung_inizi = 3 * NA1_32_trv.b
            lung_add_bull2 = 3 * NA1_31_pia_larg

        ElseIf NA1_32_trv.Nome.Contains("HE") Or NA1_32_trv.Nome.Contains("DIL") Or NA1_32_trv.Nome.Contains("HD") Or NA1_32_trv.Nome.Contains("HP") Then
            lung_inizi = 2 * NA1_32_trv.b

            lung_add_bull2 = 2 * NA1_31_pia_larg

        End If


        'arcareccio
        Dim arc_orig(2), arc_vett(2), arc_fine(2) As Double

        arc_orig(0) = 0
        arc_orig(1) = 0
        ' The purlin axis sits above the plate by the mean gusset height, plus the vertical
        ' distance from its lower face to its axis. That distance is (h/2)/cos(incl) because the
        ' member is inclined: with incl 0 it is just h/2.
        arc_orig(2) = NA1_31_pia_spe + NA1_50_faz_altmedia_() + NA1_32_arc.h / 2 / Math.Cos(angoloDaGradiARad_(NA1_31_faz_incl))

        ' P0 is the direction (1, 0, tan(incl)), i.e. along the incline in the X-Z plane. P0 was a
        ' 2-D gusset point above, and its Z element is set here.
        P0(0) = 1
        P0(1) = 0
        P0(2) = Math.Tan(angoloDaGradiARad_(NA1_31_faz_incl))

        ' Shifts the two ends along the axis by (h/2)·tan(incl), making the end offsets unequal.
        ' For example, h 200 and incl 10° give about 17.6; with incl 0 the ends sit at exactly
        ' ±lung_inizi/2.
        Dim var_lunginiziale As Double = NA1_32_arc.h / 2 * Math.Tan(angoloDaGradiARad_(NA1_31_faz_incl))
        fissa_lunghezza_vettore_spazio(P0, lung_inizi / 2 - var_lunginiziale, 1)

        puntopiuvettore(arc_orig, arc_vett, P0)
        ' The direction is reversed to reach the other end, arc_fine, at length lung_inizi/2 plus
        ' the shift.
        InvertiVersoVettoreSpazio(P0)

        fissa_lunghezza_vettore_spazio(P0, lung_inizi / 2 + var_lunginiziale, 1)
        puntopiuvettore(arc_orig, arc_fine, P0)


        ' The length is set on the reversed vector with the sign flipped, and arc_vett is computed
        ' again from it.
        fissa_lunghezza_vettore_spazio(P0, -lung_inizi / 2 + var_lunginiziale, 1)
        puntopiuvettore(arc_orig, arc_vett, P0)


        ' The purlin is drawn from arc_fine to arc_vett.
        Call vis3d_na_50_oggetto_inserisci_profilo(arc_fine, arc_vett, NA1_32_arc, 0, ritorno, "arcareccio", -1, -1, -1, -1, 0, 0, 0, 0, 0)

        If ritorno = 0 Then GoTo finetutto

        '############################################################################################################
        ' Trave/Arcareccio.

        Dim vet_origine(2), vet_vettore(2) As Double

        ' The beam runs along y, centred on x = 0, with its axis at -h/2 so its top face is at z =
        ' 0, under the plate. Its length lung_add_bull2 is 0 for unmatched profile names.
        vet_origine(0) = 0
        vet_origine(1) = lung_add_bull2 / 2
        vet_origine(2) = -NA1_32_trv.h / 2

        vet_vettore(0) = 0
        vet_vettore(1) = -lung_add_bull2 / 2
        vet_vettore(2) = -NA1_32_trv.h / 2

        Call vis3d_na_50_oggetto_inserisci_profilo(vet_origine, vet_vettore, NA1_32_trv, 0, ritorno, "trave", -1, -1, -1, -1, 0, 0, 0, 0, 0)

        If ritorno = 0 Then GoTo finetutto


        '############################################################################################################
        ' Nervature
        If NA1_31_nerv_num > 0 Then


            ' The stiffener section is half the flange width wide and as tall as the clear depth
            ' between the flanges (h - 2e). Values of NA1_31_nerv_num other than 1 or 2 still
            ' insert this section and the weld section, but no stiffener or weld is extruded.
            Call vis3d_db_50_sezione_inserisci_rettangolo(vis3d_db_31_sezioni_numero, NA1_32_trv.b / 2, NA1_32_trv.h - 2 * NA1_32_trv.e, ritorno, "nervatura")

            If ritorno = 0 Then GoTo finetutto

            puntSezFaz = vis3d_db_50_sezione_puntatore_(ritorno)

            If ritorno = 0 Then GoTo finetutto

            Dim x1, z1 As Double

            ' x1 is half the section width, so the two stiffeners mirror about the web at x = 0.
            ' z1 = -h/2 centres them between the flanges.
            x1 = NA1_32_trv.b / 4
            z1 = -NA1_32_trv.h / 2

            If NA1_31_nerv_num = 1 Then

                ' With one pair, each stiffener is centred on y = 0 and extends nerv_spe along y.
                Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {x1, -NA1_31_nerv_spe / 2, z1}, New Double() {x1, NA1_31_nerv_spe / 2, z1}, VIS3D_NA_30_FAZ_COLORE, "nervatura_Xpos", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {-x1, -NA1_31_nerv_spe / 2, z1}, New Double() {-x1, NA1_31_nerv_spe / 2, z1}, VIS3D_NA_30_FAZ_COLORE, "nervatura_Xneg", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto
            End If

            ' la nervatura che qui viene messa a due è rivolta verso il bullone 
            If NA1_31_nerv_num = 2 Then

                ' With two pairs, the stiffeners use the same y planes as the gussets' outer
                ' faces. Their thickness is nerv_spe instead of faz_spe, which places them under
                ' the gussets.
                y1 = NA1_32_arc.b / 2 - NA1_31_faz_rientr
                y2 = NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr

                Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {x1, y1, z1}, New Double() {x1, y2, z1}, VIS3D_NA_30_FAZ_COLORE, "nervatura_XposYpos", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {-x1, y1, z1}, New Double() {-x1, y2, z1}, VIS3D_NA_30_FAZ_COLORE, "nervatura_XnegYpos", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                y1 = -(NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr)
                y2 = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)

                Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {x1, y1, z1}, New Double() {x1, y2, z1}, VIS3D_NA_30_FAZ_COLORE, "nervatura_XposYneg", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                Call vis3d_db_50_estruso_inserisci(puntSezFaz, 0, New Double() {-x1, y1, z1}, New Double() {-x1, y2, z1}, VIS3D_NA_30_FAZ_COLORE, "nervatura_XnegYneg", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

            End If


            '############################################################################################################
            ' Saldature nervature prima riga
            Call vis3d_db_50_sezione_inserisci_quarto_di_cerchio(vis3d_db_31_sezioni_numero, NA1_31_sald_lato2, ritorno, "saldatura_nerv")
            ' A second quarter-circle section, with leg sald_lato2, is used for every stiffener
            ' weld. puntSezSaldaturaFaz is overwritten here, and the gusset welds are already
            ' placed.
            If ritorno = 0 Then GoTo finetutto

            puntSezSaldaturaFaz = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then GoTo finetutto


            If NA1_31_nerv_num = 1 Then

                ' Vertical welds on the web face (x = a/2) stop R short of each flange. For
                ' example, h 200, e 8.5 and R 12 give z from -20.5 to -179.5.
                P0(0) = NA1_32_trv.a / 2
                P0(1) = NA1_31_nerv_spe / 2
                P0(2) = -NA1_32_trv.e - NA1_32_trv.R

                P1(0) = P0(0)
                P1(1) = NA1_31_nerv_spe / 2
                P1(2) = -NA1_32_trv.h + NA1_32_trv.R + NA1_32_trv.e

                ' Four vertical welds cover both y faces on each side of the web. The rotation
                ' changes with each face and side so the weld sits in the corner.
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_uno", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -NA1_31_nerv_spe / 2
                P1(1) = P0(1)

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_due", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(0) = -NA1_32_trv.a / 2
                P0(1) = NA1_31_nerv_spe / 2

                P1(0) = P0(0)
                P1(1) = NA1_31_nerv_spe / 2

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_tre", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -NA1_31_nerv_spe / 2
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_quattro", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                ' Horizontal welds run under the top flange (z = -e), from the flange tip b/2 to
                ' the end of the root radius a/2 + R. For example, b 100, a 5.6 and R 7 give x
                ' from 50 to 9.8.
                P0(0) = NA1_32_trv.b / 2
                P0(1) = NA1_31_nerv_spe / 2
                P0(2) = -NA1_32_trv.e

                P1(0) = NA1_32_trv.a / 2 + NA1_32_trv.R
                P1(1) = NA1_31_nerv_spe / 2
                P1(2) = P0(2)

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_uno", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -NA1_31_nerv_spe / 2
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_due", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = NA1_31_nerv_spe / 2
                ' The same two welds again, this time on the inner face of the bottom flange.
                P0(2) = -NA1_32_trv.h + NA1_32_trv.e

                P1(1) = NA1_31_nerv_spe / 2
                P1(2) = P0(2)

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_tre", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -NA1_31_nerv_spe / 2
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_quattro", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                ' The mirror-image flange welds on the -x side, with rotations adjusted for that
                ' side.
                P0(0) = -NA1_32_trv.b / 2
                P0(1) = NA1_31_nerv_spe / 2
                P0(2) = -NA1_32_trv.e

                P1(0) = -(NA1_32_trv.a / 2 + NA1_32_trv.R)
                P1(1) = NA1_31_nerv_spe / 2
                P1(2) = P0(2)

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_cinque", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -NA1_31_nerv_spe / 2
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_sei", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = NA1_31_nerv_spe / 2
                P0(2) = -NA1_32_trv.h + NA1_32_trv.e

                P1(1) = NA1_31_nerv_spe / 2
                P1(2) = P0(2)

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_sette", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -NA1_31_nerv_spe / 2
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_otto", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

            End If
            ' The two-pair case. There are eight vertical welds, on four y faces times two sides
            ' of the web, followed by sixteen flange welds made in the loop below.
            If NA1_31_nerv_num = 2 Then


                P0(0) = NA1_32_trv.a / 2
                P0(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
                P0(2) = -NA1_32_trv.e - NA1_32_trv.R

                P1(0) = P0(0)
                P1(1) = P0(1)
                P1(2) = -NA1_32_trv.h + NA1_32_trv.R + NA1_32_trv.e

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_1", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -(NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr)
                P1(1) = P0(1)

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_2", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_3", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_4", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto


                P0(0) = -NA1_32_trv.a / 2
                P0(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
                P0(2) = -NA1_32_trv.e - NA1_32_trv.R

                P1(0) = P0(0)
                P1(1) = P0(1)
                P1(2) = -NA1_32_trv.h + NA1_32_trv.R + NA1_32_trv.e

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_5", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -(NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr)
                P1(1) = P0(1)

                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_6", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_7", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto

                P0(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
                P1(1) = P0(1)
                Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_8", ritorno, -1, 1, 1, 0, 0, 0, 0)
                If ritorno = 0 Then GoTo finetutto


                ' Pass 0 places the +x flange welds and pass 1 places the -x ones. Each pass does
                ' four y faces on the top flange and then four on the bottom flange, with
                ' different rotations on each side.
                For condizione As Integer = 0 To 1

                    If condizione = 0 Then
                        P0(0) = NA1_32_trv.b / 2
                        P1(0) = NA1_32_trv.a / 2 + NA1_32_trv.R
                    End If

                    If condizione = 1 Then
                        P0(0) = -NA1_32_trv.b / 2
                        P1(0) = -NA1_32_trv.a / 2 - NA1_32_trv.R
                    End If

                    P0(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
                    ' Resetting Z here is required, because the previous pass ends with P0 and P1
                    ' at bottom-flange height.
                    P0(2) = -NA1_32_trv.e

                    P1(1) = P0(1)
                    P1(2) = P0(2)

                    If condizione = 0 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_1", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        ' After a successful pass-0 weld, the jump skips the pass-1 block; on
                        ' failure, the jump ends the whole build. In pass 1 the pass-0 blocks are
                        ' skipped by their If tests, and control falls through each label.
                        If ritorno <> 0 Then
                            GoTo finedirichtatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If

                    End If
                    If condizione = 1 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_9", ritorno, -1, 1, 1, 0, 0, 0, 0)
                        If ritorno = 0 Then GoTo finetutto
                    End If

finedirichtatutto:

                    P0(1) = -(NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr)
                    P1(1) = P0(1)
                    If condizione = 0 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_2", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno <> 0 Then
                            GoTo finedirichtadueatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If

                    End If
                    If condizione = 1 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_10", ritorno, -1, 1, 1, 0, 0, 0, 0)
                        If ritorno = 0 Then GoTo finetutto
                    End If


finedirichtadueatutto:

                    P0(1) = NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr
                    P1(1) = P0(1)
                    If condizione = 0 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_3", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno <> 0 Then
                            GoTo finedirichtatreatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If

                    End If

                    If condizione = 1 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_11", ritorno, -1, 1, 1, 0, 0, 0, 0)
                        If ritorno = 0 Then GoTo finetutto
                    End If
finedirichtatreatutto:

                    P0(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
                    P1(1) = P0(1)

                    If condizione = 0 Then

                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 270, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_4", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno <> 0 Then
                            GoTo finedirichtaquattroatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If
                    End If

                    If condizione = 1 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 180, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_12", ritorno, -1, 1, 1, 0, 0, 0, 0)
                        If ritorno = 0 Then GoTo finetutto
                    End If

finedirichtaquattroatutto:

                    ' From here on, the welds are on the bottom flange's inner face.
                    P0(2) = -NA1_32_trv.h + NA1_32_trv.e
                    P1(2) = P0(2)

                    P0(1) = NA1_32_arc.b / 2 - NA1_31_faz_rientr
                    P1(1) = P0(1)

                    If condizione = 0 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_5", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno <> 0 Then
                            GoTo finedirichtacinqueatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If
                    End If

                    If condizione = 1 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_13", ritorno, -1, 1, 1, 0, 0, 0, 0)
                        If ritorno = 0 Then GoTo finetutto
                    End If

finedirichtacinqueatutto:

                    P0(1) = -(NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr)
                    P1(1) = P0(1)

                    If condizione = 0 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_6", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno <> 0 Then
                            GoTo finedirichtaseiatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If
                    End If

                    If condizione = 1 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_ori_14", ritorno, -1, 1, 1, 0, 0, 0, 0)
                        If ritorno = 0 Then GoTo finetutto
                    End If

finedirichtaseiatutto:

                    P0(1) = NA1_32_arc.b / 2 - NA1_31_nerv_spe - NA1_31_faz_rientr
                    P1(1) = P0(1)

                    If condizione = 0 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_7", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno <> 0 Then
                            GoTo finedirichtasetteatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If

                    End If
                    If condizione = 1 Then

                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_15", ritorno, -1, 1, 1, 0, 0, 0, 0)
                        If ritorno = 0 Then GoTo finetutto
                    End If
finedirichtasetteatutto:

                    P0(1) = -(NA1_32_arc.b / 2 - NA1_31_faz_rientr)
                    P1(1) = P0(1)

                    If condizione = 0 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 0, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_8", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno <> 0 Then
                            GoTo finedirichtaottoatutto ' questo ti manda a un tag che è stato creato più sotto
                        Else
                            GoTo finetutto
                        End If

                    End If

                    If condizione = 1 Then
                        Call vis3d_db_50_estruso_inserisci(puntSezSaldaturaFaz, 90, P0, P1, VIS3DNA_30_SAL_COLORE, "sald_nerv_vert_16", ritorno, -1, 1, 1, 0, 0, 0, 0)

                        If ritorno = 0 Then GoTo finetutto
                    End If

' The last label falls straight into Next, so both passes run all eight welds unless a call fails.
finedirichtaottoatutto:
                Next

            End If


        End If

        '############################################################################################################
        '############################################################################################################

        NA1_34_vis3d_eseguito = 1

        ' The completion flag is set just before the save, so it is already 1 when the save runs,
        ' whether or not the save succeeds.
        Call vis3d_db_50_salvadatabas_conattesa(vis3d_na_nomefileINP, ritorno)
        If ritorno = 0 Then GoTo finetutto

        ' The default of 1 goes on to start the viewer. Any other value returns here with the file
        ' saved.
        If lanciavis3d <> 1 Then Exit Sub

        Dim cl1$

        ' The viewer executable is expected in the program directory.
        cl1 = Gestionale.ge2_dir.dirpro & System.IO.Path.DirectorySeparatorChar & "Visualizzatore3D" & ".exe"
        ' The file path is wrapped in '|' delimiters after the fileinp= key. Backslashes are
        ' converted to the platform's separator so the path also works where that separator
        ' differs.
        Call Process.Start(cl1, "|fileinp=" & vis3d_na_nomefileINP.Replace("\"c, System.IO.Path.DirectorySeparatorChar) & "|")

        Exit Sub

finetutto:

        ' Reached only when some call left ritorno at 0. The database is reset so a partly built
        ' scene is not kept, and ritorno stays 0 for the caller.
        vis3d_db_50_reset(30, 30, 5, "non_definito")

    End Sub

    '------------------------------------------

End Module
