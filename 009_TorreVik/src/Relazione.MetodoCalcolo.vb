' Writes the report's calculation-method chapter into a report object, choosing each wording from
' an Italian/English pair by the language code passed in. A single routine builds it by appending
' paragraphs in a fixed order: earth-pressure method and soil parameters, an optional trial-wedge
' image table, bearing capacity, global stability, the finite element model, section checks by
' wall material, and a stem cross-section image table. Global settings decide which blocks appear.
' The routine also calls external drawing functions that write JPEG images into temporary files,
' which are then embedded in table cells.
Imports MideVan
Imports MideVan.RelStileImm
Imports MideVan.RelStileTes
Imports MideVan.RelStileSez
Imports MideVan.RelStileCel
Imports MideVan.RelStileTab
Imports MideVan.RelStilePar
Imports MideVan.RelStileTesto
Imports MideVan.RelImmagine

Namespace TorreVik
Partial Module Relazione

    ''' <summary>
    ''' Appends blocks to rl in the order below, so their position in the code is their position in
    ''' the report; lc is forwarded to every lin_txt_ and drawing call to select the language.
    ''' </summary>
    Public Sub Cap_MetodoCalcolo(ByVal rl As RelRelazione, ByVal lc As String)
        Dim s1 As RelStileTes
        Dim s2 As RelStileTes

        ' Small-character style (character height 8), used for every caption cell of the two image
        ' tables.
        s1 = New RelStileTes
        s1.CarAltezza = 8
        ' Bold style, used for the lead-in phrase that opens each method paragraph; the rest of
        ' the sentence is appended unstyled to the same paragraph.
        s2 = New RelStileTes
        s2.Grassetto = True

        Dim p As RelEParagrafo
        Dim t1 As RelTesto
        Dim r2 As RelETabella
        Dim r3 As RelTabRiga
        Dim c2 As RelTabCella

        ' An empty paragraph serves as vertical spacing before the chapter heading.
        p = New RelEParagrafo(rl)
        p.Inserisci("")

        ' Each New RelEParagrafo(rl) starts a fresh paragraph on the report, so later Inserisci
        ' calls on p land in that paragraph only.
        p = New RelEParagrafo(rl)

        ' The heading is a RelTesto rather than a plain string so it can carry its own style;
        ' StileCrea must run before Stile is touched.
        t1 = New RelTesto(lin_txt_("- Opzioni di calcolo", "- Calculation options", lc))
        t1.StileCrea()
        t1.Stile.Grassetto = True
        p.Inserisci(t1)

        ' A paragraph holding a single space keeps a blank line between the heading and the method
        ' text.
        p = New RelEParagrafo(rl)
        p.Inserisci(" ")

        p = New RelEParagrafo(rl)

        ' The flag picks one of two pressure descriptions: true gives the active coefficient and
        ' trial-wedge wording, false gives the at-rest coefficient with Wood's seismic surcharge.
        If FEM_temp_ka Then
            p.Inserisci(lin_txt_("Spinte calcolate con coefficiente di spinta attiva ""ka""", _
                "The earth pressure acting on the wall was calculated using the active pressure ratio ""ka""", lc), s2)
            ' This only changes the explanatory clause about whether the wall can move; the method
            ' sentence that follows is the same either way.
            If MuroBloccatoKa() Then
                p.Inserisci(lin_txt_(" (si considera che il muro non sia in grado di subire spostamenti)", _
                                     " (the wall can not move a sufficient amount to mobilize the full active pressure)", lc))

            Else
                p.Inserisci(lin_txt_(" (si considera il muro libero di traslare/ruotare al piede)", _
                                     " (the wall is free to move outward)", lc))
            End If
            ' This text begins with a period because it continues the bold lead-in and the
            ' parenthetical clause already inserted into the same paragraph.
            p.Inserisci(lin_txt_(". Il calcolo della spinta è svolto secondo il metodo del cuneo di tentativo generalizzato (Rif.: Renato LANCELLOTTA ""Geotecnica"" (2004) " + _
                                 "- NAVFAC Design Manual 7.02 (1986)). " + _
                "Il metodo è iterativo e prevede la suddivisione del terreno a monte dell'opera in poligoni semplici definiti dal paramento, dalla successione stratigrafica " + _
                "e dalla superficie di scivolamento di tentativo. " + _
                "La procedura automatica vaglia numerose superfici di scivolamento ad ogni quota di calcolo lungo il paramento, determinando la configurazione " + _
                "che comporta la spinta massima sull'opera.", _
                ". The calculation of the earth pressures was based on the generalized Culmann’s method (Ref.: Renato LANCELLOTTA ""Geotecnica"" (2004) " + _
                "- NAVFAC Design Manual 7.02 (1986)). " + _
                "The active earth pressure is calculated according to the force balance principle, after subdividing the back fill volume " + _
                "into homogeneous polygons. The influences of the frictional force, cohesive force, the back fill surface " + _
                "form, the surcharges, were considered in this method.", lc))
        Else
            ' The at-rest branch mirrors the active one: bold lead-in, then a clause chosen by the
            ' next flag, then a closing sentence starting with a period.
            p.Inserisci(lin_txt_("Spinte calcolate con coefficiente di spinta a riposo ""k0""", _
                                 "The earth pressure acting on the wall was calculated using the pressure ratio at rest ""k0""", lc), s2)
            ' This selects only the wording that says whether a plain or an amplified k0 was
            ' reported.
            If FEM_temp_k0_puro Then
                p.Inserisci(lin_txt_(" (utilizzato il K0 ""puro"")", " (neat K0 was used)", lc))
            Else
                p.Inserisci(lin_txt_(" (utilizzato il K0 amplificato del coeff. per ""Ø"")", " (k0 was modified with the factor for ""Ø"")", lc))
            End If
            p.Inserisci(lin_txt_(". La spinta è calcolata tramite il coefficiente di spinta a riposo k0 definito dall'utente, " + _
                             "la sovraspinta sismica del terreno viene calcolata con la teoria delle spinte su muro rigido di Wood (1973).", _
                         ". The earth pressure acting on the wall was calculated using the pressure ratio at rest ""k0"" defined by the user, " + _
                             "seismic pressures (earth pressures under seismic loading) are evaluated according to Wood theory (1973).", lc))
        End If

        ' ACapo adds a line break inside the current paragraph, so the four soil-interface values
        ' stay in the same paragraph as the method text; each value is appended through ToString,
        ' so its formatting follows the current culture.
        p.ACapo()
        p.Inserisci(lin_txt_("- Attrito muro terreno / Ø' = ", "- wall-soil friction / Ø' = ", lc) + FEM_temp_AttrMT.ToString)
        p.ACapo()
        p.Inserisci(lin_txt_("- Aderenza muro terreno / c' = ", "- wall-soil adhesion / c' = ", lc) + FEM_temp_AdeMT.ToString)
        p.ACapo()
        p.Inserisci(lin_txt_("- Attrito terreno terreno / Ø' = ", "- soil-soil friction / Ø' = ", lc) + FEM_temp_AttrTT.ToString)
        p.ACapo()
        p.Inserisci(lin_txt_("- Aderenza terreno terreno / c' = ", "- soil-soil adhesion / c' = ", lc) + FEM_temp_AdeTT.ToString)

        ' The warning is added only when the worst sliding surface was not searched for.
        If Not FEM_temp_scivPegg Then
            p.ACapo()
            p.Inserisci(lin_txt_("- N.B. = per il calcolo della spinta NON è stata ricercata la superficie peggiore.", _
                                 "- Pay attention = the earth pressure calculation was performed without loking for the worst sliding plane.", lc))
        End If


        ' The trial-wedge image table only makes sense for the active-pressure method, so it uses
        ' the same flag as the text above.
        If FEM_temp_ka Then
            Dim a2 As Double
            ' a2 is the height used to place the four wedge sections at a quarter, half, three
            ' quarters and the full value. Example: with a2 = -400 the captions read z = 100, 200,
            ' 300 and 400 [cm]; the {1:N0} format drops decimals, so 0.25 * -401 = -100.25 prints
            ' as 100.
            a2 = ESG1_elev_conc_z_pf - cp2_cz(2, 0)

            ' The table is a 2x2 grid of images, each preceded by a caption row. Rows go caption,
            ' image, caption, image, so each column pairs a caption with the image drawn at the
            ' same z.
            r2 = New RelETabella(rl)

            ' The first caption row covers 0.25 and 0.5 of a2; each caption cell is shaded light
            ' grey and always refers to the first load case, CAS1_desc(0).
            r3 = New RelTabRiga(r2)
            c2 = New RelTabCella(r3)
            ' The z value passed here must match the one given to Img_SpintaTerreno for the image
            ' cell below it in the same column, or the caption would describe a different section.
            c2.Inserisci(String.Format(lin_txt_("Cuneo di Spinta, Caso 1 - {0}, z = {1:N0}[cm]", _
                                                "Sliding wedge, Case 1 - {0}, z = {1:N0}[cm]", lc), _
                                       CAS1_desc(0), -0.25 * a2), s1)
            c2.StileCrea()
            c2.Stile.SfoColore = Color.LightGray
            c2 = New RelTabCella(r3)
            c2.Inserisci(String.Format(lin_txt_("Cuneo di Spinta, Caso 1 - {0}, z = {1:N0}[cm]", _
                                                "Sliding wedge, Case 1 - {0}, z = {1:N0}[cm]", lc), _
                                       CAS1_desc(0), -0.5 * a2), s1)
            c2.StileCrea()
            c2.Stile.SfoColore = Color.LightGray

            ' The image row is centred both vertically and horizontally in each cell; StileCrea
            ' precedes every Stile assignment.
            r3 = New RelTabRiga(r2)
            c2 = New RelTabCella(r3)
            c2.StileCrea()
            c2.Stile.Allineamento = RelAllCella.VCentroHCentro
            ' GetTempFileName creates an empty temporary file and returns its path; the drawing
            ' function writes the image into that path.
            Dim nt_nomefile1 = System.IO.Path.GetTempFileName()
            ' The drawing function returns False on failure, and the cell then shows an ERROR text
            ' in place of the image, so a single failed drawing does not stop the rest of the
            ' report. On success the JPEG is embedded with the Massime sizing mode and the values
            ' 8 and 6.
            If Img_SpintaTerreno(nt_nomefile1, 0, True, -0.25 * a2, lc) Then
                c2.Immagine(nt_nomefile1, RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 8.0F, 6.0F)
            Else
                c2.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
            End If
            c2 = New RelTabCella(r3)
            c2.StileCrea()
            c2.Stile.Allineamento = RelAllCella.VCentroHCentro
            ' A new temporary file is requested for every image so that no cell's picture is
            ' overwritten by the next drawing.
            nt_nomefile1 = System.IO.Path.GetTempFileName()
            If Img_SpintaTerreno(nt_nomefile1, 0, True, -0.5 * a2, lc) Then
                c2.Immagine(nt_nomefile1, RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 8.0F, 6.0F)
            Else
                c2.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
            End If

            ' The second caption row repeats the same pattern for 0.75 and the full a2.
            r3 = New RelTabRiga(r2)
            c2 = New RelTabCella(r3)
            c2.Inserisci(String.Format(lin_txt_("Cuneo di Spinta, Caso 1 - {0}, z = {1:N0}[cm]", _
                                                "Sliding wedge, Case 1 - {0}, z = {1:N0}[cm]", lc), _
                                       CAS1_desc(0), -0.75 * a2), s1)
            c2.StileCrea()
            c2.Stile.SfoColore = Color.LightGray
            c2 = New RelTabCella(r3)
            c2.Inserisci(String.Format(lin_txt_("Cuneo di Spinta, Caso 1 - {0}, z = {1:N0}[cm]", _
                                                "Sliding wedge, Case 1 - {0}, z = {1:N0}[cm]", lc), _
                                       CAS1_desc(0), -1.0 * a2), s1)
            c2.StileCrea()
            c2.Stile.SfoColore = Color.LightGray

            ' The last image row draws the wedges at 0.75 and 1.0 of a2, in the same column order
            ' as the captions above.
            r3 = New RelTabRiga(r2)
            c2 = New RelTabCella(r3)
            c2.StileCrea()
            c2.Stile.Allineamento = RelAllCella.VCentroHCentro
            nt_nomefile1 = System.IO.Path.GetTempFileName()
            If Img_SpintaTerreno(nt_nomefile1, 0, True, -0.75 * a2, lc) Then
                c2.Immagine(nt_nomefile1, RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 8.0F, 6.0F)
            Else
                c2.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
            End If
            c2 = New RelTabCella(r3)
            c2.StileCrea()
            c2.Stile.Allineamento = RelAllCella.VCentroHCentro
            nt_nomefile1 = System.IO.Path.GetTempFileName()
            If Img_SpintaTerreno(nt_nomefile1, 0, True, -1 * a2, lc) Then
                c2.Immagine(nt_nomefile1, RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 8.0F, 6.0F)
            Else
                c2.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
            End If
        End If

        ' The shallow-foundation bearing-capacity paragraph is written only when the pali_si flag
        ' is False.
        If ESG1_pali_si = False Then
            p = New RelEParagrafo(rl)
            p.Inserisci("")
            p.ACapo()
            p.Inserisci(lin_txt_("La capacità portante della fondazione", "The bearing resistance of the foundation", lc), s2)
            p.Inserisci(lin_txt_(" nastriforme, su suolo omogeneo, viene calcolata con la formula di Brinch-Hansen (1970) considerando " + _
                "separatamente i contributi dovuti alla coesione, al sovraccarico laterale ed al peso del terreno, " + _
                "utilizzando i coefficienti di capacità portante suggeriti da vari Autori ed i coefficienti correttivi " + _
                "dovuti alla forma della fondazione (s), all'approfondimento (d), alla presenza di un'azione orizzontale (i), " + _
                "all'inclinazione del piano di posa (b) e del piano campagna (g). " + _
                "La resistenza a slittamento è valutata considerando l'attrito sviluppato lungo la base della fondazione, " + _
                "e trascurando il contributo del terreno a lato.", _
                                 " was calculated unsing the Brinch-Hansen method (1970) taking into account " + _
                    " the effects of the soil cohesion, the surcharges and the soil weight, by using bearing capacity factors " + _
                    "obtained by several Authors, for the shape of the foundation (s), the foundation's depth (d), " + _
                    "the inclination of the load (i), the inclination of the foundation base (b) and the ground inclination (g). " + _
                    "The sliding resistance is calculated using design adhesion and/or friction angle on the foundation's base, " + _
                    "neglecting the resisting force caused by earth pressure on the side of the foundation.", lc))
            p.ACapo()
            p.Inserisci(lin_txt_("- Attrito fond. terreno / Ø' o Cu = ", "- Footing-soil friction / Ø' or Footing-soil adhesion / Cu = ", lc) + FEM_temp_AttrFT.ToString)
            ' The seepage factor line is added only when TRF1_fld_si is set, and always inside the
            ' bearing-capacity paragraph.
            If TRF1_fld_si Then
                p.ACapo()
                p.Inserisci(lin_txt_("- coeff. per calcolo della sottospinta idraulica = ", "- hydraulic upward seepage forces factor = ", lc) + FEM_temp_coefFilt.ToString)
            End If
        End If

        ' The stability paragraph appears only when at least one check is configured. The two
        ' method flags are tested as non-zero values; both set gives the combined sentence that
        ' takes the lower safety factor.
        If STB1_Ctr_num > 0 Then
            p = New RelEParagrafo(rl)
            p.Inserisci("")
            p.ACapo()
            ' If neither method flag is non-zero, none of the three branches writes a sentence,
            ' and the paragraph holds only the line breaks and the friction value below.
            If STB1_Ctr_met_fel <> 0 AndAlso STB1_Ctr_met_bis <> 0 Then
                p.Inserisci(lin_txt_("La verifica di stabilità globale", "Overall stability is checked with", lc), s2)
                p.Inserisci(lin_txt_(" viene eseguita con i metodi di Fellenius e Bishop semplificato, " + _
                    "utilizzando il coefficiente di sicurezza minore.", _
                                     " with the Fellenius and Bishop modified methods, keeping the worst safety factor.", lc))
            ElseIf STB1_Ctr_met_fel <> 0 Then
                p.Inserisci(lin_txt_("La verifica di stabilità globale viene eseguita con il metodo di Fellenius.", _
                                 "A Fellenius slip-circle analysis is used to check the overall stability.", lc))
            ElseIf STB1_Ctr_met_bis <> 0 Then
                p.Inserisci(lin_txt_("La verifica di stabilità globale viene eseguita con i metodi di Bishop semplificato.", _
                                 "A Bishop modified slip-circle analysis is used to check the overall stability.", lc))
            End If
            ' The friction or undrained cohesion value for global stability is printed whatever
            ' method branch was taken.
            p.ACapo()
            p.Inserisci(lin_txt_("- Attrito stab. globale / Ø' o Cu = ", "- Friction / Ø' or adhesion / Cu for (overall stability) = ", lc) + FEM_temp_AttrSG.ToString)
        End If

        ' The finite element paragraph is always written, since sollecitazioni and displacements
        ' are always computed this way.
        p = New RelEParagrafo(rl)
        p.Inserisci("")
        p.ACapo()
        p.Inserisci(lin_txt_("Il calcolo delle sollecitazioni e degli spostamenti", "Forces and displacements on the structure", lc), s2)
        p.Inserisci(lin_txt_(" dell'opera viene svolto con il " + _
                        "metodo degli elementi finiti (FEM). ", _
                        " are determined by using the finite element method (FEM). ", lc))

        p.Inserisci(lin_txt_("Gli elementi schematizzanti il muro hanno peso e caratteristiche meccaniche proprie " + _
                        "dei materiali di cui è costituito. ", _
                        "Wall's elements properties are derived from the materials it was built from. ", lc))
        p.Inserisci(lin_txt_("Il terreno spingente (a monte) è rappresentato per mezzo di azioni distribuite applicate " + _
                        "sugli elementi. ", _
                        "The backfill pressures are schematized with loads applied to the wall's elements.", lc))
        p.Inserisci(lin_txt_("Il terreno di fondazione è rappresentato per mezzo di elementi " + _
                            "finiti non-lineari (con parzializzazione), " + _
                            "con opportuno coefficiente di reazione alla Winkler in compressione.", _
                         "Foundation's soil is schematized with non-linear elements (without tensile strength), " + _
                            "with appropriate Winkler modulus of subgrade reaction.", lc))
        p.ACapo()
        ' Beam lengths come from entries 20 (stem) and 21 (footing) of the first global parameter
        ' set, printed in cm.
        p.Inserisci(lin_txt_("- lunghezze aste elevazione = ", "- length of fem beams for the stem = ", lc) + g_dp.ParGlo(0).ParDouble(20).ToString + " [cm]")
        p.ACapo()
        p.Inserisci(lin_txt_("- lunghezze aste fondazione = ", "- length of fem beams for the footing = ", lc) + g_dp.ParGlo(0).ParDouble(21).ToString + " [cm]")
        p.ACapo()
        p.Inserisci(lin_txt_("- coefficiente di reazione del terreno (Winkler) = ", _
                         "- Winkler modulus of subgrade reaction = ", lc) + FEM_temp_Winkler.ToString + " [daN/cm3]")
        ' The sliding stiffness line is written only when the flag equals exactly 1, and a tab
        ' before it indents it under the Winkler value.
        If FEM_TEMP_scorfon = 1 Then
            p.ACapo()
            p.Inserisci(vbTab + lin_txt_("- rigidezza a scorrimento fondazione (a modulo) = ", _
                                              "- footing's sliding stiffness (per module) = ", lc) + FEM_TEMP_scorfon_rig.ToString + " [daN/cm]")
        End If

        ' A wall of type a_fusmur_fonca satisfies both this test and the masonry test below, so it
        ' gets both section-check paragraphs, reinforced concrete first.
        If ESG1_tipo = Tipo_Muro.a_ca OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            p = New RelEParagrafo(rl)
            p.Inserisci("")
            p.ACapo()
            p.Inserisci(lin_txt_("La verifica delle sezioni in cemento armato", "The sectional analysis of reinforced concrete members", lc), s2)
            p.Inserisci(lin_txt_(" viene eseguita a SLU e SLE. " + _
                            "La pressoflessione è verificata a SLU con i diagrammi costitutivi parabola-rettangolo (cls) e bilatero (acciaio)" + _
                            " [NTC08 4.1.2.1.2].", _
                                 " was performed for ULS and SLS. " + _
                                 "Biaxial bending resistance in tension/compression " + _
                                 "is checked at ULS using parabolic-rectangular stress-strain diagram for concrete " + _
                                 "and idealised stress-strain diagram for reinforcing steel" + _
                                 " [NTC08 4.1.2.1.2].", lc))
            p.Inserisci(lin_txt_(" La resistenza nei confronti di sollecitazioni taglianti è verificata a SLU [NTC08 4.1.2.1.3].", _
                                 " The shear resistance is checked at ULS [NTC08 4.1.2.1.3].", lc))
            p.Inserisci(lin_txt_(" A SLE si verifica lo stato limite" + _
                                 " di apertura delle fessure [NTC08 4.1.2.2.4], e la tensione massima " + _
                                 "nei materiali [NTC08 4.1.2.2.5].", _
                                 " Maximum crack openings [NTC08 4.1.2.2.4] " + _
                                 "and stress limitations [NTC08 4.1.2.2.5] are checked at SLS.", lc))
            p.ACapo()
            p.Inserisci(lin_txt_("- lunghezza di ancoraggio, numero di diametri = ", _
                                             "- rebar anchorage length , num. of diameters = ", lc) + g_dp.ParGlo(0).ParInteger(0).ToString)
            p.ACapo()
            p.Inserisci(lin_txt_("- lunghezza di ancoraggio, lunghezza minima = ", _
                                          "- rebar anchorage length, min length = ", lc) + g_dp.ParGlo(0).ParDouble(19).ToString + " [cm]")
        End If
        ' Masonry walls and the a_fusmur_fonca type get the masonry check text, which covers ULS
        ' only.
        If ESG1_tipo = Tipo_Muro.a_muratura OrElse ESG1_tipo = Tipo_Muro.a_fusmur_fonca Then
            p = New RelEParagrafo(rl)
            p.Inserisci("")
            p.ACapo()
            p.Inserisci(lin_txt_("La verifica delle sezioni in muratura", "The sectional analysis of masonry members", lc), s2)
            p.Inserisci(lin_txt_(" viene eseguita a SLU. " + _
                            "La pressoflessione è verificata a SLU con diagramma costitutivo lineare con parzializzazione" + _
                            " [NTC08 4.5.6.1].", _
                                 " was performed at ULS. " + _
                                 "Biaxial bending resistance a SLU is checked at ULS using linear stress-strain diagram " + _
                                 "with negligible tensile strength" + _
                                 " [NTC08 4.5.6.1].", lc))
            p.Inserisci(lin_txt_(" La resistenza nei confronti di sollecitazioni taglianti è verificata a SLU [NTC08 4.5.6.1].", " The shear resistance is checked at ULS [NTC08 4.5.6.1].", lc))
        End If

        ' a3_1 is the height used to place the two stem sections at half and the full value.
        ' Example: with a3_1 = -300 the captions read z = 150 and 300 [cm].
        Dim a3_1 As Double
        a3_1 = co3_h_tot_()

        ' The second table has a single column, going caption, image, caption, image, one pair per
        ' stem section.
        r2 = New RelETabella(rl)

        ' Each caption has two parts, the section title with the first load case and z, then a
        ' colour legend for the drawing below, all in the small style.
        r3 = New RelTabRiga(r2)
        c2 = New RelTabCella(r3)
        c2.Inserisci(String.Format(lin_txt_("Verifica a pressoflessione, sezione del fusto, Caso 1 - {0}, z = {1:N0}[cm]", "Bending resistance check, stem's cross section, Case 1 - {0}, z = {1:N0}[cm]", lc), CAS1_desc(0), -0.5 * a3_1), s1)
        c2.ACapo()
        c2.Inserisci(lin_txt_("Diagramma verde = deformazione [%]", "Green graph = strain [%]", lc), s1)
        ' Only the a_ca type gets the concrete-and-rebar legend; every other type, including
        ' a_fusmur_fonca, gets the masonry legend.
        If ESG1_tipo = Tipo_Muro.a_ca Then
            c2.Inserisci(lin_txt_(", arancio = tensioni cls [daN/cm2], blu = tensioni armature [daN/cm2].", _
                                            ", orange = conc stress [daN/cm2], blue = rebar stress [daN/cm2].", lc), s1)
        Else
            c2.Inserisci(lin_txt_(", arancio = tensioni muratura [daN/cm2].", _
                                            ", orange = masonry stress [daN/cm2].", lc), s1)
        End If

        c2.StileCrea()
        c2.Stile.SfoColore = Color.LightGray

        ' Image cells are centred like those of the wedge table; the stem drawings use larger
        ' values (16 and 8) than the wedge images.
        r3 = New RelTabRiga(r2)
        c2 = New RelTabCella(r3)
        c2.StileCrea()
        c2.Stile.Allineamento = RelAllCella.VCentroHCentro

        ' Img_SezioneFusto receives the same z as the caption above it, -0.5 * a3_1, so the text
        ' and the picture describe the same section.
        Dim nt_nomefile = System.IO.Path.GetTempFileName()
        ' On failure the cell shows ERROR in place of an image, and report generation continues.
        If Img_SezioneFusto(nt_nomefile, 0, -0.5 * a3_1) Then
            c2.Immagine(nt_nomefile, RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 16.0F, 8.0F)
        Else
            c2.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
        End If

        ' The second caption repeats the legend logic for the section at the full height, -1 *
        ' a3_1.
        r3 = New RelTabRiga(r2)
        c2 = New RelTabCella(r3)
        c2.Inserisci(String.Format(lin_txt_("Verifica a pressoflessione, sezione del fusto, Caso 1 - {0}, z = {1:N0}[cm]", "Bending resistance check, stem's cross section, Case 1 - {0}, z = {1:N0}[cm]", lc), CAS1_desc(0), -1 * a3_1), s1)
        c2.ACapo()
        c2.Inserisci(lin_txt_("Diagramma verde = deformazione [%]", "Green graph = strain [%]", lc), s1)
        If ESG1_tipo = Tipo_Muro.a_ca Then
            c2.Inserisci(lin_txt_(", arancio = tensioni cls [daN/cm2], blu = tensioni armature [daN/cm2].", _
                                            ", orange = conc stress [daN/cm2], blue = rebar stress [daN/cm2].", lc), s1)
        Else
            c2.Inserisci(lin_txt_(", arancio = tensioni muratura [daN/cm2].", _
                                            ", orange = masonry stress [daN/cm2].", lc), s1)
        End If

        c2.StileCrea()
        c2.Stile.SfoColore = Color.LightGray

        r3 = New RelTabRiga(r2)
        c2 = New RelTabCella(r3)
        c2.StileCrea()
        c2.Stile.Allineamento = RelAllCella.VCentroHCentro

        ' A fresh temporary file again keeps the second stem drawing from overwriting the first.
        nt_nomefile = System.IO.Path.GetTempFileName()
        If Img_SezioneFusto(nt_nomefile, 0, -1 * a3_1) Then
            c2.Immagine(nt_nomefile, RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.Massime, 16.0F, 8.0F)
        Else
            c2.Inserisci(lin_txt_("ERRORE", "ERROR", lc))
        End If

    End Sub

End Module
End Namespace
