' Writes the reinforcement chapter of a calculation report into the report object it is given.
' Every label goes to lin_txt_ as an Italian and English pair, together with the language code lc.
' Cap_Armatura first adds headings and a wall-and-footing drawing that Img_Geometria renders into
' a temporary file. Module-level flags then decide which parts follow: rel_cb_19 adds a per-bar
' table and the footing key, fe_stf_si adds stirrups, fe_armT_si adds longitudinal bars,
' fe_armF_anccos_si adds counterfort anchorage and fe_atf_si adds footing shear reinforcement. All
' figures are read from shared module state, so that state must be filled before the call. When
' rel_cb_25 is set, Cap_Computo runs last, so its content follows this chapter in rl.
Namespace TorreVik
Partial Module Relazione


    ''' <summary>
    ''' Appends to rl in document order. Each element constructor receives rl or its parent row or
    ''' table, so creating an element is what places it. Because of this, the order of the
    ''' statements below is the order of the output.
    ''' </summary>
    Public Sub Cap_Armatura(ByVal rl As MideVan.RelRelazione, ByVal lc As String)

        Dim myUMisConv As MideVan.UMisConvenzioni
        Dim myStringa As String
        Dim myOpzTesto As MideVan.UMis.OpzTesto
        Dim Opz_dis As New OpzioniDisegno

        Dim rel_img As MideVan.RelEImmagine
        Dim rel_par As MideVan.RelEParagrafo
        Dim rel_tab As MideVan.RelETabella
        Dim rel_cel As MideVan.RelTabCella
        Dim rel_tit As MideVan.RelETitolo
        Dim rel_rig As MideVan.RelTabRiga

        ' Text styles are built once and reused. StileCar_ap has character height 8 and is used in
        ' data cells. StileCar_gr8 is also height 8 but bold and is used for table headers.
        ' StileCar_gr is bold and is used for the footing key heading. StileCar keeps default
        ' settings and is used for the coordinate lists.
        Dim StileCar As MideVan.RelStileTes
        Dim StileCar_ap As MideVan.RelStileTes
        Dim StileCar_gr As MideVan.RelStileTes
        Dim StileCar_gr8 As MideVan.RelStileTes
        Dim StileCar_cor As MideVan.RelStileTes

        StileCar_ap = New MideVan.RelStileTes
        StileCar_ap.CarAltezza = 8

        StileCar = New MideVan.RelStileTes
        StileCar_gr = New MideVan.RelStileTes
        StileCar_gr.Grassetto = True
        StileCar_gr8 = New MideVan.RelStileTes
        StileCar_gr8.Grassetto = True
        StileCar_gr8.CarAltezza = 8
        StileCar_cor = New MideVan.RelStileTes
        StileCar_cor.Corsivo = True

        myUMisConv = MideVan.UMisConvenzioni.Predefinito
        myOpzTesto = MideVan.UMis.OpzTesto.Predefinito()

        ' The chapter opens with a level 2 heading. The sections below use level 3 headings.
        ' Paragraphs holding a single space act as vertical spacers between them.
        rel_tit = New MideVan.RelETitolo(lin_txt_("- Armatura", "- Reinforcing bars", lc), 2, rl)

        rel_par = New MideVan.RelEParagrafo(rl)
        rel_par.Inserisci(" ")

        rel_tit = New MideVan.RelETitolo(lin_txt_("- Muro e fondazione con esplosi", "- Wall and footing, with rebar detail", lc), 3, rl)

        rel_par = New MideVan.RelEParagrafo(rl)
        rel_par.Inserisci(" ")

        ' GetTempFileName creates an empty file and returns its path. Img_Geometria writes the
        ' drawing into that file, and the same path is then handed to the image element as WMF.
        ' myStringa is reused for every later image path.
        myStringa = System.IO.Path.GetTempFileName()
        Opz_dis.ImpostaDefault_Armatura()
        ' The value -1 is assigned after the defaults are loaded. It lies outside the bar indexes
        ' 0 to fe1_nrofor - 1 that the table loop later writes into this same field, so this
        ' overall drawing is set up differently from every per-bar drawing.
        Opz_dis.dis_mur_arm_punf = -1

        Img_Geometria(myStringa, Opz_dis, lc)

        ' The overall drawing is scaled to the largest size that fits the limits read from
        ' g_dp.ParGlo(1).ParDouble(0) and ParDouble(1). Both limits are converted to Single.
        rel_img = New MideVan.RelEImmagine(myStringa, MideVan.RelImmagine.RelImgFormato.WMF, MideVan.RelStileImm.RelDimImmagine.Massime, CSng(g_dp.ParGlo(1).ParDouble(0)), CSng(g_dp.ParGlo(1).ParDouble(1)), rl)

        ' ---------------------------
        '  tabella indicazioni ferri
        ' ---------------------------

        '--- intestazione

        Dim nTr As Integer

        ' rel_cb_19 controls the whole bar table and the footing key block that follows it. When
        ' it is False, neither appears and the report moves straight to the stirrup section.
        If rel_cb_19 = True Then

            rel_tit = New MideVan.RelETitolo(lin_txt_("- Ferri", "- Rebar list.", lc), 3, rl)

            rel_par = New MideVan.RelEParagrafo(rl)

            rel_par.Inserisci(" ")

            ' The table has three columns, and its header takes two rows. The top header row turns
            ' off each cell's bottom border, and the second row turns off each cell's top border.
            ' Together with the light gray fill, the two rows read as one header band:
            ' Ferro/(schema), dati/ferro and coordinate/(x;z).
            rel_tab = New MideVan.RelETabella(rl)

            rel_rig = New MideVan.RelTabRiga(rel_tab)

            rel_cel = New MideVan.RelTabCella(rel_rig)
            rel_cel.Inserisci(lin_txt_("Ferro", "Bar", lc), StileCar_gr8)
            rel_cel.StileCrea()
            rel_cel.Stile.RigaInf = False
            rel_cel.Stile.SfoColore = Drawing.Color.LightGray

            rel_cel = New MideVan.RelTabCella(rel_rig)

            rel_cel.Inserisci(lin_txt_("dati", "data", lc), StileCar_gr8)
            rel_cel.StileCrea()
            rel_cel.Stile.RigaInf = False
            rel_cel.Stile.SfoColore = Drawing.Color.LightGray

            rel_cel = New MideVan.RelTabCella(rel_rig)
            rel_cel.Inserisci(lin_txt_("coordinate", "coordinates", lc), StileCar_gr8)
            rel_cel.StileCrea()
            rel_cel.Stile.RigaInf = False
            rel_cel.Stile.SfoColore = Drawing.Color.LightGray

            rel_rig = New MideVan.RelTabRiga(rel_tab)

            rel_cel = New MideVan.RelTabCella(rel_rig)
            rel_cel.Inserisci(lin_txt_("(schema)", "(scheme)", lc), StileCar_gr8)
            rel_cel.StileCrea()
            rel_cel.Stile.RigaSup = False
            rel_cel.Stile.SfoColore = Drawing.Color.LightGray

            rel_cel = New MideVan.RelTabCella(rel_rig)
            rel_cel.Inserisci(lin_txt_("ferro", "bar", lc), StileCar_gr8)
            rel_cel.StileCrea()
            rel_cel.Stile.RigaSup = False
            rel_cel.Stile.SfoColore = Drawing.Color.LightGray

            rel_cel = New MideVan.RelTabCella(rel_rig)
            rel_cel.Inserisci("(x;z)", StileCar_gr8)
            rel_cel.StileCrea()
            rel_cel.Stile.RigaSup = False
            rel_cel.Stile.SfoColore = Drawing.Color.LightGray

            '------ dati

            Dim iFer As Integer

            ' Adds one row per bar, from 0 to fe1_nrofor - 1. If fe1_nrofor is 0, no data rows are
            ' added, but the header and both spanning rows below are still written.
            For iFer = 0 To fe1_nrofor - 1

                rel_rig = New MideVan.RelTabRiga(rel_tab)

                rel_cel = New MideVan.RelTabCella(rel_rig)
                rel_cel.StileCrea()
                rel_cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra

                ' Each bar gets its own temp file. It holds a drawing selected by iFer, which is
                ' written into both dis_mur_arm_punf and dis_ter_ind. The image is scaled to fit 5
                ' by 7 in the first cell.
                myStringa = System.IO.Path.GetTempFileName()
                Opz_dis.dis_mur_arm_punf = iFer
                Opz_dis.ImpostaDefault_Armatura_tab()
                Opz_dis.dis_ter_ind = iFer

                Img_Geometria(myStringa, Opz_dis, lc)
                rel_cel.Immagine(myStringa, MideVan.RelImmagine.RelImgFormato.WMF, MideVan.RelStileImm.RelDimImmagine.Massime, 5, 7)

                rel_cel = New MideVan.RelTabCella(rel_rig)
                rel_cel.StileCrea()
                rel_cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro
                ' Bars are numbered from 1 in the text, so iFer 0 is shown as "- 1 -". The later
                ' lines are separated by ACapo, so each value sits on its own line inside the
                ' cell.
                rel_cel.Inserisci("- " + (iFer + 1).ToString + " -", StileCar_ap)
                rel_cel.ACapo()
                rel_cel.Inserisci(lin_txt_("gruppo = ", "group = ", lc) + fe1_gruppo(iFer).ToString, StileCar_ap)
                rel_cel.ACapo()
                rel_cel.Inserisci(lin_txt_("num. ferri = ", "num. of bars = ", lc) + fe1_nrofer(iFer).ToString, StileCar_ap)
                rel_cel.ACapo()
                ' Diameters are held in cm and shown in mm through the factor 10, so 1.6 prints as
                ' 16 mm. The same conversion is used for every diameter in this chapter.
                rel_cel.Inserisci("Ø = " + (fe1_diamet(iFer) * 10).ToString + " mm", StileCar_ap)
                rel_cel.ACapo()
                ' The bar length comes from Module1.LunghezzaFormaFerro_ and is rounded to whole
                ' cm. Math.Round with no mode rounds halves to the even neighbour, so 12.5 gives
                ' 12 and 13.5 gives 14.
                rel_cel.Inserisci(lin_txt_("lunghezza = ", "length = ", lc) + Math.Round(Module1.LunghezzaFormaFerro_(iFer), 0).ToString + " cm", StileCar_ap)
                rel_cel.ACapo()
                rel_cel.Inserisci(lin_txt_("descrizione = ", "description = ", lc) + fe1_etiche(iFer), StileCar_ap)
                rel_cel.ACapo()
                rel_cel.Inserisci(lin_txt_("tipo = ", "type = ", lc) + fe1_tipfer(iFer), StileCar_ap)

                rel_cel = New MideVan.RelTabCella(rel_rig)
                rel_cel.StileCrea()
                rel_cel.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHCentro

                ' Lists the fe1_nrover(iFer) vertices of the bar, read from fe1_Xfor and fe1_Zfor.
                ' Each vertex is numbered from 1 and its coordinates are rounded to whole units.
                For nTr = 0 To fe1_nrover(iFer) - 1
                    rel_cel.Inserisci((nTr + 1).ToString + " (" + Math.Round(fe1_Xfor(iFer, nTr), 0).ToString + ";" + Math.Round(fe1_Zfor(iFer, nTr), 0).ToString + ")", StileCar)
                    ' A line break is added only between entries, so the cell ends without an
                    ' empty line. Three vertices, for example, produce two breaks.
                    If nTr < fe1_nrover(iFer) - 1 Then rel_cel.ACapo()
                Next nTr

            Next iFer

            ' separatore

            rel_rig = New MideVan.RelTabRiga(rel_tab)

            ' The separator row is a single cell that spans all three columns. Its bottom, right
            ' and left borders are off, so only its top line closes the table body.
            rel_cel = New MideVan.RelTabCella(rel_rig)
            rel_cel.IntervalloColonne = 3
            rel_cel.StileCrea()
            rel_cel.Stile.RigaInf = False
            rel_cel.Stile.RigaDes = False
            rel_cel.Stile.RigaSin = False

            ' --------------------------
            '  tabella indicazioni ferri dente
            ' --------------------------

            rel_rig = New MideVan.RelTabRiga(rel_tab)

            ' A second spanning cell carries the "- Ferri" label in small text. It is written
            ' whenever the table exists, whether or not ESG1_dent_si is set.
            rel_cel = New MideVan.RelTabCella(rel_rig)
            rel_cel.IntervalloColonne = 3
            rel_cel.StileCrea()
            rel_cel.Stile.RigaInf = False
            rel_cel.Stile.RigaDes = False
            rel_cel.Stile.RigaSin = False

            rel_cel.Inserisci(lin_txt_("- Ferri", "- Rebar list.", lc), StileCar_ap)

            ' The footing key data are written as plain paragraphs after the table, and only when
            ' ESG1_dent_si is True.
            If ESG1_dent_si = True Then

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- Armatura Dente di fondazione : ", "- Rebars for the footing key : ", lc), StileCar_gr)

                ' Builds a closed outline with five vertices. The four corners come from entries 0
                ' to 3 of cpD_fx and cpD_fz, and vertex 4 repeats vertex 0, so Lunghezza includes
                ' the closing side.
                Dim plin As New MideVan.G2dPolilinea(5)

                plin.Vertice(0) = New MideVan.G2dPunto(cpD_fx(0), cpD_fz(0))
                plin.Vertice(1) = New MideVan.G2dPunto(cpD_fx(1), cpD_fz(1))
                plin.Vertice(2) = New MideVan.G2dPunto(cpD_fx(2), cpD_fz(2))
                plin.Vertice(3) = New MideVan.G2dPunto(cpD_fx(3), cpD_fz(3))

                plin.Vertice(4) = plin.Vertice(0)

                Dim distg As Double
                Dim lug As Double

                ' distg is half the spacing, and lug doubles it back, so lug equals
                ' ESG1_intmod_val / feD_num. For example, 100 cm with 5 bars gives distg 10 and a
                ' printed spacing of 20 cm.
                distg = ESG1_intmod_val / feD_num * 0.5
                lug = distg * 2

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(" Ø = " + (feD_diam * 10).ToString + " mm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_(" n° = ", " num. = ", lc) + feD_num.ToString + lin_txt_(" ogni ", " per ", lc) + ESG1_intmod_val.ToString + " cm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_(" passo = ", " spacing = ", lc) + Math.Round(lug, 1).ToString + " cm")

                rel_par = New MideVan.RelEParagrafo(rl)
                ' The printed length is the perimeter of the outline plus 20, rounded to whole cm.
                ' Sides of 30, 20, 30 and 20 give 100 + 20 = 120 cm.
                rel_par.Inserisci(lin_txt_(" lunghezza = ", " length = ", lc) + Math.Round(plin.Lunghezza + 20, 0).ToString + " cm")

            End If

        End If

        ' ------------------
        ' --- staffe taglio
        ' ------------------

        If fe_stf_si = True Then

            ' The stirrup section is written only when fe_stf_si is set. Each segment nTr, from 0
            ' to fe_stf_numTratti - 1, gets a group of five paragraphs. The arrays
            ' fe_stf_altTratti, fe_stf_numB_T, fe_stf_pasS_T and fe_stf_diam_T are read at the
            ' same index, so they must hold at least that many entries.
            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

            rel_tit = New MideVan.RelETitolo(lin_txt_("- Armatura a Taglio (staffe)", "- Shear reinforcements (ties - stirrups)", lc), 3, rl)

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(lin_txt_("Per la verifica a Taglio degli elementi del contrafforte sono state inserite delle staffe per campi verticali con le seguenti caratteristiche:", "The following shear reinforcements (ties) are embedded in the wall counterforts:", lc))

            For nTr = 0 To fe_stf_numTratti - 1

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- tratto n° = ", "- piece n° = ", lc) + (nTr + 1).ToString)

                rel_par = New MideVan.RelEParagrafo(rl)
                ' The height is printed as stored, with no unit appended. This is unlike spacing
                ' and diameter.
                rel_par.Inserisci(lin_txt_("- altezza = ", "- height = ", lc) + fe_stf_altTratti(nTr).ToString)

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- numero bracci = ", "- num. of legs = ", lc) + fe_stf_numB_T(nTr).ToString)

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- passo staffe = ", "- stirrup spacing = ", lc) + fe_stf_pasS_T(nTr).ToString + " cm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- diametro staffe = ", "- stirrup Ø = ", lc) + (fe_stf_diam_T(nTr) * 10).ToString + " mm")

            Next nTr

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

        End If

        ' ------------------------------
        ' --- armatura longitudinale
        ' ------------------------------


        If fe_armT_si = True Then

            ' For each segment, prints spacing and diameter for the valle (front) side and then
            ' the monte (back) side, using parallel arrays indexed by nTr. The concrete cover
            ' fe_armT_cprf is printed once, after the loop.
            rel_tit = New MideVan.RelETitolo(lin_txt_("- Armatura Longitudinale", "- Longitudinal reinforcements", lc), 3, rl)

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(lin_txt_("Per la verifica flessionale delle ali laterali sono stati impostati i seguenti campi:", "The following shear reinforcements are embedded in the wall counterforts flange for bending resistance:", lc))

            For nTr = 0 To fe_armT_numTratti - 1

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- tratto n° = ", "- piece n° = ", lc) + (nTr + 1).ToString)

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- altezza = ", "- height = ", lc) + fe_armT_altTratti(nTr).ToString)

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- passo ferri lato valle = ", "- spacing, front side = ", lc) + fe_armT_V_passoT(nTr).ToString + " cm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- diametro ferri lato valle = ", "- diameter, front side = ", lc) + (fe_armT_V_diamT(nTr) * 10).ToString + " mm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- passo ferri lato monte = ", "- spacing, back side = ", lc) + fe_armT_M_passoT(nTr).ToString + " cm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- diametro ferri lato monte = ", "- diameter, back side = ", lc) + (fe_armT_M_diamT(nTr) * 10).ToString + " mm")

            Next nTr

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(lin_txt_("- copriferro = ", "- concrete cover = ", lc) + fe_armT_cprf.ToString + " cm")

        End If

        ' ------------------------------
        ' --- armatura fissaggio costole
        ' ------------------------------

        If fe_armF_anccos_si = True Then

            ' The anchorage section has two independent parts. Part a covers bars and part b
            ' covers stirrups, and each has its own flag. The intro sentence of a part is printed
            ' even when both of its sides are then skipped.
            rel_tit = New MideVan.RelETitolo(lin_txt_("- Armatura di fissaggio (costole)", "- Anchor reinforcements (counterforts)", lc), 3, rl)

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

            If fe_armF_anccos_arm_a_si = True Then

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("Per la verifica ad ancoraggio delle costole sono stati inserite le seguenti barre longitudinali in fondazione:", "The following reinforcement bars are embedded in the footing as counterfort's anchorage:", lc))

                ' In the anchorage data, side 0 is labelled monte (back) and side 1 valle (front).
                ' A side is printed only when all of its values are positive. And evaluates both
                ' comparisons, which only read fields, so the result is the same as a
                ' short-circuit test.
                If fe_armF_anccos_arm_a_nb0 > 0 And fe_armF_anccos_arm_a_db0 > 0 Then

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- numero ferri lato monte = ", "- num. of rebars, back side = ", lc) + fe_armF_anccos_arm_a_nb0.ToString)

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- diametro ferri lato monte = ", "- diameter, back side = ", lc) + (fe_armF_anccos_arm_a_db0 * 10).ToString + " mm")

                End If

                If fe_armF_anccos_arm_a_nb1 > 0 And fe_armF_anccos_arm_a_db1 > 0 Then

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- numero ferri lato valle = ", "- num. of rebars, front side = ", lc) + fe_armF_anccos_arm_a_nb1.ToString)

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- diametro ferri lato valle = ", "- diameter, front side = ", lc) + (fe_armF_anccos_arm_a_db1 * 10).ToString + " mm")

                End If

            End If

            If fe_armF_anccos_arm_b_si = True Then

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("Per la verifica ad ancoraggio delle costole sono stati inserite le seguenti staffe in fondazione:", "The following shear reinforcements are embedded in the footing as counterfort's anchorage:", lc))

                ' For stirrups, a side needs a positive number of legs, spacing and diameter all
                ' at once. Otherwise that side is left out entirely, with no partial line.
                If fe_armF_anccos_arm_b_nb0 > 0 And fe_armF_anccos_arm_b_ps0 > 0 And fe_armF_anccos_arm_b_ds0 > 0 Then

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- numero bracci lato monte = ", "- num. of legs, back side = ", lc) + fe_armF_anccos_arm_b_nb0.ToString)

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- passo staffe lato monte = ", "- stirrup spacing, back side = ", lc) + fe_armF_anccos_arm_b_ps0.ToString + " cm")

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- diametro staffe lato monte = ", "- stirrup Ø, back side = ", lc) + (fe_armF_anccos_arm_b_ds0 * 10).ToString + " mm")

                End If

                If fe_armF_anccos_arm_b_nb1 > 0 And fe_armF_anccos_arm_b_ps1 > 0 And fe_armF_anccos_arm_b_ds1 > 0 Then

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- numero bracci lato valle = ", "- num. of legs, front side = ", lc) + fe_armF_anccos_arm_b_nb1.ToString)

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- passo staffe lato valle = ", "- stirrup spacing, front side = ", lc) + fe_armF_anccos_arm_b_ps1.ToString + " cm")

                    rel_par = New MideVan.RelEParagrafo(rl)
                    rel_par.Inserisci(lin_txt_("- diametro staffe lato valle = ", "- stirrup Ø, front side = ", lc) + (fe_armF_anccos_arm_b_ds1 * 10).ToString + " mm")

                End If

            End If

        End If

        ' ------------------
        ' --- staffe taglio platea
        ' ------------------

        If fe_atf_si = True Then

            ' Footing shear data use the opposite index order from the anchorage data. Index 0 is
            ' the toe (valle) and index 1 is the heel (monte). Each side is printed only if its
            ' legs, spacing and diameter are all positive.
            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

            rel_tit = New MideVan.RelETitolo(lin_txt_("- Armatura a Taglio in fondazione", "- Shear reinforcements in the footing", lc), 3, rl)

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(lin_txt_("Per la verifica a Taglio della fondazione sono state inserite delle armature con le seguenti caratteristiche:", "The following shear reinforcements are embedded in the wall footing for shear resistance:", lc))

            If fe_atf_numB(0) > 0 And fe_atf_pasS(0) > 0 And fe_atf_diam(0) > 0 Then

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- Mensola di VALLE", "- Toe", lc))

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- numero bracci = ", "- num. of legs = ", lc) + fe_atf_numB(0).ToString)

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- passo staffe = ", "- stirrup spacing = ", lc) + fe_atf_pasS(0).ToString + " cm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- diametro staffe = ", "- stirrup diameter = ", lc) + (fe_atf_diam(0) * 10).ToString + " mm")

            End If

            If fe_atf_numB(1) > 0 And fe_atf_pasS(1) > 0 And fe_atf_diam(1) > 0 Then

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- Mensola di MONTE", "- Heel", lc))

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- numero bracci = ", "- num. of legs = ", lc) + fe_atf_numB(1).ToString)

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- passo staffe = ", "- stirrup spacing = ", lc) + fe_atf_pasS(1).ToString + " cm")

                rel_par = New MideVan.RelEParagrafo(rl)
                rel_par.Inserisci(lin_txt_("- diametro staffe = ", "- stirrup diameter = ", lc) + (fe_atf_diam(1) * 10).ToString + " mm")

            End If

            rel_par = New MideVan.RelEParagrafo(rl)
            rel_par.Inserisci(" ")

        End If

        If rel_cb_25 = True Then

            ' Cap_Computo writes into the same rl and lc after everything above, so its content
            ' follows this chapter.
            Cap_Computo(rl, lc)

        End If

    End Sub
End Module
End Namespace
