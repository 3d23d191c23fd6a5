' Builds the report chapter that lists the structural types actually placed in the plan, appending
' every heading, paragraph and picture to the report object passed in. It opens with a general
' plan image. It then lists the used footing types (square, then rectangular), each with its
' dimensions, volume, weight, lean-concrete layer, stress elevation, drawing and associated
' circular pile types. Next come the used column/socket types: square, rectangular, circular,
' tapered and free-form. Last come the used beam types (rectangular, then T), unless every beam is
' of the nessuno type. All data is read from module-level PL1_ and PL10_ arrays, and UnVisRelSalva
' is called with the default unit settings on every way out of the method.
Imports System.Math
Imports System.IO
Imports MideVan
Partial Module ModuloRelazione

    ''' <summary>
    ''' Writes chapter 2 into rl. The document order follows the order in which the RelE elements
    ''' are created here, so moving a block also moves it in the report.
    ''' </summary>
    Public Sub Capitolo_2(ByVal rl As RelRelazione)

        Dim cont_titolo_liv1 As Integer

        Dim PLN As Double

        Dim V1 As Double
        Dim V2 As Double
        Dim V3 As Double
        Dim i As Integer

        Dim txt As String

        Dim TpSollStr As String


        cont_titolo_liv1 = 0

        ' cms_old and opt_old are what UnVisRelSalva receives at each exit. They are set to the
        ' defaults here, and again inside the Try, so the unit settings are always restored to the
        ' predefined values rather than to values read from elsewhere.
        Dim cms_old As UMisConvenzioni
        cms_old = UMisConvenzioni.Predefinito
        Dim opt_old As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        ' An exception anywhere below stops the chapter at that point. The Catch restores the
        ' units and rethrows, so the caller reports the error.
        Try

            'thread sicuro            
            cms_old = UMisConvenzioni.Predefinito
            opt_old = UMis.OpzTesto.Predefinito

            ' Level-1 heading of the chapter. The footing, column and beam sections below open
            ' with level-2 headings beneath it.
            Dim rtit As New RelETitolo(" - Tipologie strutturali utilizzate.", 1, rl)
            cont_titolo_liv1 = cont_titolo_liv1 + 1

            ' A paragraph holding a single space serves as a blank line. The same two-line pattern
            ' is repeated throughout the method to space the blocks apart.
            Dim rpar As New RelEParagrafo(rl)
            rpar.Inserisci(" ")
            rpar = New RelEParagrafo(rl)
            rpar.Inserisci("Pianta generale :")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            Dim percorso As String
            ' GetTempFileName creates an empty, uniquely named file on disk and returns its path.
            ' A fresh path is taken for each picture so that no image overwrites another one
            ' already referenced by the report.
            percorso = System.IO.Path.GetTempFileName()

            ' The plan image must be written to the temp file before the image element below is
            ' built from that path.
            SalvaImmaginePianta(percorso)

            ' Each picture in the chapter is added as JPEG, with the two Single values taken from
            ' ParDouble(0) and ParDouble(1) of g_dp.ParGlo(1). Every image call in this method
            ' passes these same two values, so they apply to all pictures alike.
            Dim rImg As New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
            ' Adds the caption text to the image just created.
            rImg.DidInserisci(" Schema pianta.")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            ' plinti---------------------------------------------------------------

            rtit = New RelETitolo(" - Tipologie Plinti.", 2, rl)
            cont_titolo_liv1 = cont_titolo_liv1 + 1


            'stampo solo gli elementi utilizzati

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            rpar = New RelEParagrafo(rl)
            ' Introduces the list of footing types. Only types that pass the usage checks below
            ' are printed, so a type that was defined but never placed produces no output.
            rpar.Inserisci(" Elenco delle tipologie Plinti creati ed utilizzati in pianta :")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            ' quadrati
            For i = 0 To PL1_pl_quad_numero - 1

                ' TipoPlintoUtilizzato filters by index within the square-footing arrays. Index i
                ' is also used to read every PL1_pl_quad_ array in this block.
                If TipoPlintoUtilizzato(tipo_plinto.quadrato, i) Then

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaPlinto(tipo_plinto.quadrato, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    ' The bold italic label is inserted into rpar as it stands, which is the last
                    ' blank paragraph created, either before the loop or at the end of the
                    ' previous type. The label therefore shares that paragraph instead of starting
                    ' a new one.
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)

                    ' After this call PLN is read as the volume and V1, V2, V3 as the three
                    ' printed dimensions in cm. The same variables are reused by the rectangular
                    ' loop and the column section.
                    CalcoloVolumeQuadRett(i, tipo_plinto.quadrato, PLN, V1, V2, V3)

                    rpar = New RelEParagrafo(rl)
                    ' PLN is divided by 1,000,000 to turn cm³ into m³ ("mc"). For example, a 100 ×
                    ' 100 × 50 cm footing gives PLN = 500,000, which prints as 0.5 mc. The values
                    ' use default ToString formatting, so the decimal separator follows the
                    ' current culture.
                    rpar.Inserisci("Dimensioni = " & V1.ToString & " cm x " & V2.ToString + " cm x " & V3.ToString + " cm , Volume = " & (PLN / 1000000).ToString + " mc")

                    rpar = New RelEParagrafo(rl)
                    ' The weight is followed by the unit label that UnToStr builds from the force
                    ' unit returned by UM_CDC_load_force, so the number and the label come from
                    ' the same unit setting.
                    rpar.Inserisci("Peso = " & PesoPlinto(-1, True, i, tipo_plinto.quadrato).ToString() & " " & UnToStr(UM_CDC_load_force()))

                    'magrone
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Magrone : ")
                    ' The flag set selects the normal lean-concrete layer. Otherwise the "Super"
                    ' layer is printed, taken from the separate magrS arrays.
                    If PL1_pl_quad_magr(i) Then
                        rpar = New RelEParagrafo(rl)
                        rpar.Inserisci("- tipo : Normale")

                        rpar = New RelEParagrafo(rl)
                        ' The normal layer prints only its thickness and its overhang, both in cm,
                        ' from the magr_ arrays at index i.
                        rpar.Inserisci("- dimensioni : spessore = " & PL1_pl_quad_magr_spess(i).ToString() & " cm, fuoriuscita = " & PL1_pl_quad_magr_largh(i).ToString() & " cm")
                    Else
                        rpar = New RelEParagrafo(rl)
                        rpar.Inserisci("- tipo : Super")

                        rpar = New RelEParagrafo(rl)
                        rpar.Inserisci("- dimensioni : spessore = " & PL1_pl_quad_magrS_spess(i).ToString() & " cm, fuoriuscita = " & PL1_pl_quad_magrS_largh(i).ToString() & " cm")

                        rpar = New RelEParagrafo(rl)
                        ' The diameter is stored in cm and multiplied by 10 for millimetres, so a
                        ' stored 1.2 prints as 12 mm. The nX and nY counts are printed as read
                        ' from the magrS arrays.
                        rpar.Inserisci("- armatura : diametro = " & (10 * PL1_pl_quad_magrS_phi(i)).ToString() & " mm, n°X = " & PL1_pl_quad_magrS_nX(i).ToString() & " mm, n°Y = " & PL1_pl_quad_magrS_nY(i).ToString() & " mm")

                    End If

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    TpSollStr = ""
                    ' Maps the stress elevation setting of this footing type to a descriptive
                    ' phrase. If the stored value matches none of the five cases, TpSollStr keeps
                    ' its empty value and the line prints with nothing after "=".
                    Select Case (PL1_pl_quad_QTpSoll(i))
                        Case QuotaTipoSoll.a_sopra
                            TpSollStr = "sopra al plinto, attacco pilastro/plinto"
                        Case QuotaTipoSoll.b_centro
                            TpSollStr = "a metà altezza del plinto"
                        Case QuotaTipoSoll.c_sotto
                            TpSollStr = "al piede del plinto (piano di posa)"
                        Case QuotaTipoSoll.d_quota
                            ' Only the d_quota case reads the separate QuotaSl array, giving the
                            ' distance in cm measured down from the top of the footing.
                            TpSollStr = "alla quota di " & PL1_pl_quad_QuotaSl(i).ToString & " cm dalla sommità del plinto"
                        Case QuotaTipoSoll.e_bicchiereCima  ' aggiunte 11/02/2013
                            TpSollStr = " in cima al bicchiere (se presente, altrimenti in cima al plinto, attacco plinto/pilastro) "
                    End Select

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Quota sollecitazioni assegnata = " & TpSollStr)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    ' Renders the drawing of square footing i into the new temp file, which the
                    ' image element below then points to.
                    SalvaImmaginePlintoQuad(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    ' The caption repeats the footing label shown in the bold heading above, so
                    ' text and picture carry the same name.
                    rImg.DidInserisci(EtichettaPlinto(tipo_plinto.quadrato, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    'inserisco dati dei pali associati
                    For j = 0 To PL10_pal_num - 1
                        If TipoPaloUtilizzatoSuTipoPlinto(tipo_plinto.quadrato, i, tipo_pali.circolare, j) Then '  palo circolare

                            rpar = New RelEParagrafo(rl)
                            ' The pile block sits inside the footing loop. A pile type used under
                            ' several footing types is therefore printed again, with its drawing,
                            ' under each of them.
                            rpar.Inserisci(" Tipo Palo associato al Plinto " & EtichettaPlinto(tipo_plinto.quadrato, i) & " :")

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                            ' Pile types are numbered from 1 in the text, so index j = 0 prints
                            ' "Palo tipo 1".
                            rtest = New RelTesto(" - Palo tipo " & (j + 1).ToString + " :")
                            rtest.StileCrea()
                            rtest.Stile.Grassetto = True
                            rpar.Inserisci(rtest)

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")


                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- CLS :")

                            rpar = New RelEParagrafo(rl)
                            ' The diameter, length, cover and stirrup spacing in this block take
                            ' their unit label from UM_barre_section through UnToStr. The bar and
                            ' stirrup diameters are instead converted from cm to mm by the factor
                            ' 10.
                            rpar.Inserisci("- diametro = " & PL10_pal_cls_diam(j).ToString & " " & UnToStr(UM_barre_section()))

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- lunghezza = " & PL10_pal_cls_lung(j).ToString & " " & UnToStr(UM_barre_section()))

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- tipo = " & PL10_pal_cls_tipo(j).ToString)

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- ARMATURA :")

                            rpar = New RelEParagrafo(rl)
                            ' Longitudinal bar diameter stored in cm, shown in mm: a value of 2
                            ' prints as 20 mm.
                            rpar.Inserisci("- phi = " & (10 * PL10_pal_acc_L_fi(j)).ToString & " mm")
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- n° barre = " & PL10_pal_acc_Lnum(j).ToString)
                            rpar = New RelEParagrafo(rl)
                            ' The starting angle of the bar layout carries the label of the
                            ' current angle unit from UM_angle.
                            rpar.Inserisci("- angolo di partenza = " & PL10_pal_acc_LanP(j).ToString & " " & UnToStr(UM_angle()))
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- copriferro = " & PL10_pal_acc_copr(j).ToString & " " & UnToStr(UM_barre_section()))
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- diametro staffe = " & (10 * PL10_pal_acc_S_fi(j)).ToString & " mm")
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- passo staffe = " & PL10_pal_acc_Spas(j).ToString & " " & UnToStr(UM_barre_section()))


                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                            percorso = System.IO.Path.GetTempFileName()

                            ' The pile drawing is keyed only on the pile index j. The same picture
                            ' is therefore produced each time this pile type appears under a
                            ' different footing.
                            SalvaImmaginePaloCirc(percorso, j)

                            rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                            ' The caption uses the same one-based pile number as the bold label
                            ' above it.
                            rImg.DidInserisci(" Palo tipo " & (j + 1).ToString)

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                        End If
                    Next


                End If

            Next

            ' Repeats the square-footing block for rectangular footing types, reading the
            ' PL1_pl_rett_ arrays and passing tipo_plinto.rettangolare to each helper call.
            For i = 0 To PL1_pl_rett_numero - 1

                ' Same usage filter as for square footings, applied to the rectangular index
                ' space. Index i here is unrelated to i in the square loop.
                If TipoPlintoUtilizzato(tipo_plinto.rettangolare, i) Then

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaPlinto(tipo_plinto.rettangolare, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    ' As in the square loop, the heading text is appended to the blank paragraph
                    ' still held in rpar.
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)

                    ' Fills PLN and V1–V3 for rectangular type i, overwriting the values left by
                    ' the square loop.
                    CalcoloVolumeQuadRett(i, tipo_plinto.rettangolare, PLN, V1, V2, V3)

                    rpar = New RelEParagrafo(rl)
                    ' Same conversion as above: PLN in cm³ divided by 1,000,000 gives m³.
                    rpar.Inserisci("Dimensioni = " & V1.ToString & " cm x " & V2.ToString + " cm x " & V3.ToString + " cm, Volume = " & (PLN / 1000000).ToString + " mc")

                    rpar = New RelEParagrafo(rl)
                    ' PesoPlinto is called with the same first two arguments as for square
                    ' footings. Only the index and the footing shape change.
                    rpar.Inserisci("Peso = " & PesoPlinto(-1, True, i, tipo_plinto.rettangolare).ToString() & " " & UnToStr(UM_CDC_load_force()))

                    'magrone
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Magrone : ")
                    ' The flag set means normal lean concrete. Otherwise the magrS arrays are read
                    ' for the rettangolare type.
                    If PL1_pl_rett_magr(i) Then
                        rpar = New RelEParagrafo(rl)
                        rpar.Inserisci("- tipo : Normale")

                        rpar = New RelEParagrafo(rl)
                        ' Thickness and overhang of the normal layer for rectangular type i, both
                        ' printed in cm.
                        rpar.Inserisci("- dimensioni : spessore = " & PL1_pl_rett_magr_spess(i).ToString() & " cm, fuoriuscita = " & PL1_pl_rett_magr_largh(i).ToString() & " cm")
                    Else
                        rpar = New RelEParagrafo(rl)
                        rpar.Inserisci("- tipo : Super Magrone")

                        rpar = New RelEParagrafo(rl)
                        rpar.Inserisci("- dimensioni : spessore = " & PL1_pl_rett_magrS_spess(i).ToString() & " cm, fuoriuscita = " & PL1_pl_rett_magrS_largh(i).ToString() & " cm")

                        rpar = New RelEParagrafo(rl)
                        ' Reinforcement diameter stored in cm and multiplied by 10 for mm. For
                        ' example, 0.8 prints as 8 mm.
                        rpar.Inserisci("- armatura : diametro = " & (10 * PL1_pl_rett_magrS_phi(i)).ToString() & " mm, n°X = " & PL1_pl_rett_magrS_nX(i).ToString() & " mm, n°Y = " & PL1_pl_rett_magrS_nY(i).ToString() & " mm")


                    End If

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    TpSollStr = ""
                    ' Same mapping as the square case, reading PL1_pl_rett_QTpSoll. An unmatched
                    ' value again leaves TpSollStr empty.
                    Select Case (PL1_pl_rett_QTpSoll(i))
                        Case QuotaTipoSoll.a_sopra
                            TpSollStr = "sopra al plinto, attacco pilastro/plinto"
                        Case QuotaTipoSoll.b_centro
                            TpSollStr = "a metà altezza del plinto"
                        Case QuotaTipoSoll.c_sotto
                            TpSollStr = "al piede del plinto (piano di posa)"
                        Case QuotaTipoSoll.d_quota
                            TpSollStr = "alla quota di " & PL1_pl_rett_QuotaSl(i).ToString & " cm dalla sommità del plinto"
                        Case QuotaTipoSoll.e_bicchiereCima   ' aggiunte 11/02/2013
                            TpSollStr = " in cima al bicchiere (se presente, altrimenti in cima al plinto, attacco plinto/pilastro) "
                    End Select

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Quota sollecitazioni assegnata = " & TpSollStr)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    ' Draws rectangular footing i into its own temp file before the image element
                    ' is created from that file.
                    SalvaImmaginePlintoRett(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaPlinto(tipo_plinto.rettangolare, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    'inserisco dati dei pali associati
                    For j = 0 To PL10_pal_num - 1
                        ' Same circular-pile check as in the square loop, now against rectangular
                        ' footing type i.
                        If TipoPaloUtilizzatoSuTipoPlinto(tipo_plinto.rettangolare, i, tipo_pali.circolare, j) Then '  palo circolare

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" Tipo Palo associato al Plinto " & EtichettaPlinto(tipo_plinto.rettangolare, i) & " :")

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                            rtest = New RelTesto(" - Palo tipo " & (j + 1).ToString + " :")
                            rtest.StileCrea()
                            rtest.Stile.Grassetto = True
                            rpar.Inserisci(rtest)

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- CLS :")

                            rpar = New RelEParagrafo(rl)
                            ' In this block the pile diameter and length carry a fixed "cm" label
                            ' rather than the UnToStr label used in the square-footing block.
                            ' Cover and stirrup spacing still use UM_barre_section.
                            rpar.Inserisci("- diametro = " & PL10_pal_cls_diam(j).ToString & " cm")

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- lunghezza = " & PL10_pal_cls_lung(j).ToString & " cm")

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- tipo = " & PL10_pal_cls_tipo(j).ToString)

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- ARMATURA :")
                            rpar = New RelEParagrafo(rl)
                            ' Bar diameter converted from cm to mm by the factor 10, as in the
                            ' square-footing pile block.
                            rpar.Inserisci("- phi = " & (10 * PL10_pal_acc_L_fi(j)).ToString & " mm")
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- n° barre = " & PL10_pal_acc_Lnum(j).ToString)
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- angolo di partenza = " & PL10_pal_acc_LanP(j).ToString & " " & UnToStr(UM_angle()))
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- copriferro = " & PL10_pal_acc_copr(j).ToString & " " & UnToStr(UM_barre_section()))
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- diametro staffe = " & (10 * PL10_pal_acc_S_fi(j)).ToString & " mm")
                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci("- passo staffe = " & PL10_pal_acc_Spas(j).ToString & " " & UnToStr(UM_barre_section()))

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                            percorso = System.IO.Path.GetTempFileName()

                            ' Draws pile type j again for this footing's listing.
                            SalvaImmaginePaloCirc(percorso, j)

                            rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                            rImg.DidInserisci(" Palo tipo " & (j + 1).ToString)

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")

                            rpar = New RelEParagrafo(rl)
                            rpar.Inserisci(" ")


                        End If
                    Next


                End If

            Next

            ' fine plinti--------------------------------------------------

            ' pilastri/bicchieri-------------------------------------------

            rtit = New RelETitolo(" - Tipologie Pilastri/Bicchieri.", 2, rl)
            cont_titolo_liv1 = cont_titolo_liv1 + 1


            'stampo solo gli elementi utilizzati

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            rpar = New RelEParagrafo(rl)
            ' Introduces the column/socket types. Five loops follow, one per shape, and each
            ' prints only the indices that TipoPilastroUtilizzato accepts for its shape.
            rpar.Inserisci(" Elenco delle tipologie Pilastri/Bicchieri creati ed utilizzati in pianta :")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            ' quadrati
            For i = 0 To PL1_pil_quad_numero - 1

                ' Usage filter for square columns. The index i is local to the PL1_pil_quad_
                ' arrays.
                If TipoPilastroUtilizzato(tipo_bicch.pil_quadrato, i) Then


                    ' V3 is reused here as the side of a square column, with no link to the
                    ' footing volumes computed earlier.
                    V3 = PL1_pil_quad_A(i)
                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaBicchiere(tipo_bicch.pil_quadrato, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    ' TipoPilastroStringaPilastro returns the descriptive line for this column
                    ' type, which is printed as given.
                    rpar.Inserisci(TipoPilastroStringaPilastro(tipo_bicch.pil_quadrato, i))

                    rpar = New RelEParagrafo(rl)
                    ' A square column has a single side value, printed twice: A = 30 gives "30 cm
                    ' x 30 cm".
                    rpar.Inserisci("Dimensioni = " & V3.ToString & " cm x " & V3.ToString + " cm ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")


                    percorso = System.IO.Path.GetTempFileName()

                    ' Draws square column i into the fresh temp file, which the next line then
                    ' references.
                    SalvaImmaginePilastroQuad(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaBicchiere(tipo_bicch.pil_quadrato, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                End If
            Next

            ' rettangolari
            For i = 0 To PL1_pil_rett_numero - 1

                If TipoPilastroUtilizzato(tipo_bicch.pil_rettangolare, i) Then


                    ' Rectangular columns print A and B as the two sides, held in V3 and V2 in
                    ' that order.
                    V3 = PL1_pil_rett_A(i)
                    V2 = PL1_pil_rett_B(i)

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaBicchiere(tipo_bicch.pil_rettangolare, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(TipoPilastroStringaPilastro(tipo_bicch.pil_rettangolare, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Dimensioni = " & V3.ToString & " cm x " & V2.ToString + " cm ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    ' The rectangular column drawing goes to its own temp file, as with every
                    ' other picture.
                    SalvaImmaginePilastroRett(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaBicchiere(tipo_bicch.pil_rettangolare, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                End If
            Next

            ' cilindri
            For i = 0 To PL1_pil_circ_numero - 1

                If TipoPilastroUtilizzato(tipo_bicch.pil_circolare, i) Then


                    ' PL1_pil_circ_A is halved and printed as the radius, so a stored 40 prints as
                    ' "r = 20 cm".
                    V3 = PL1_pil_circ_A(i) / 2

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaBicchiere(tipo_bicch.pil_circolare, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    ' Descriptive text for circular type i, as built by
                    ' TipoPilastroStringaPilastro.
                    rpar.Inserisci(TipoPilastroStringaPilastro(tipo_bicch.pil_circolare, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Dimensioni  r = " & V3.ToString + " cm ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    SalvaImmaginePilastroCirc(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaBicchiere(tipo_bicch.pil_circolare, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                End If
            Next

            ' rastremati
            For i = 0 To PL1_bc_rastr_numero - 1

                If TipoPilastroUtilizzato(tipo_bicch.rastremato, i) Then

                    ' Tapered sockets print three values, A, B and o, as "A cm x B cm x o cm".
                    V3 = PL1_bc_rastr_A(i)
                    V2 = PL1_bc_rastr_B(i)
                    V1 = PL1_bc_rastr_o(i)

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaBicchiere(tipo_bicch.rastremato, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(TipoPilastroStringaPilastro(tipo_bicch.rastremato, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Dimensioni = " & V3.ToString & " cm x " & V2.ToString + " cm x " & V1.ToString + " cm ")

                    rpar = New RelEParagrafo(rl)
                    ' The weight comes from PesoBicchiere for tapered index i, with the unit label
                    ' from UM_CDC_load_force.
                    txt = "Peso = " & PesoBicchiere(-1, True, i).ToString() & " " & UnToStr(UM_CDC_load_force())
                    rpar.Inserisci(txt)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("Armatura :")
                    rpar = New RelEParagrafo(rl)
                    ' Corner bars: the count comes from nPil_tr and the diameter from phi_pil,
                    ' converted from cm to mm by 10.
                    rpar.Inserisci("- armatura pilastrini (ferri d'angolo) =  n° " & PL1_bc_arm_nPil_tr(i).ToString() & _
                                   " barre (diametro = " & (10 * PL1_bc_arm_phi_pil(i)).ToString & " mm)")
                    rpar = New RelEParagrafo(rl)
                    ' The bending and tension hoop rows use the same diameter array,
                    ' PL1_bc_arm_phi, and differ only in the bar count printed, nCer_fl versus
                    ' nCer_tr.
                    rpar.Inserisci("- armatura orizzontale parete (ferri di cerchiatura a flessione) =  n° " & PL1_bc_arm_nCer_fl(i).ToString() & _
                                   " barre (diametro = " & (10 * PL1_bc_arm_phi(i)).ToString & " mm)")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci("- armatura orizzontale parete (ferri di cerchiatura a trazione) =  n° " & PL1_bc_arm_nCer_tr(i).ToString() & _
                                   " barre (diametro = " & (10 * PL1_bc_arm_phi(i)).ToString & " mm)")
                    rpar = New RelEParagrafo(rl)
                    ' Cover carries the UM_barre_section label, like the other cover values in
                    ' this chapter.
                    rpar.Inserisci("- copriferro = " & PL1_bc_arm_coprif(i).ToString & " " & UnToStr(UM_barre_section()))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    ' Draws tapered socket i. The caption below uses the rastremato label for the
                    ' same index.
                    SalvaImmaginePilastroBichQ(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaBicchiere(tipo_bicch.rastremato, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                End If
            Next

            ' forme libere
            For i = 0 To PL1_pil_flib_numFormeLibere - 1

                ' Free-form columns are indexed by their own counter, PL1_pil_flib_numFormeLibere,
                ' rather than a _numero field like the other shapes.
                If TipoPilastroUtilizzato(tipo_bicch.pil_formaLibera, i) Then

                    V3 = PL1_pil_flib_bas(i)
                    V2 = PL1_pil_flib_alt(i)

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaBicchiere(tipo_bicch.pil_formaLibera, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(TipoPilastroStringaPilastro(tipo_bicch.pil_formaLibera, i))

                    rpar = New RelEParagrafo(rl)
                    ' bas and alt are printed as the sides of a rectangle and kept in V3 and V2.
                    rpar.Inserisci("Dimensioni del Rettangolo = " & V3.ToString & " cm x " & V2.ToString + " cm ")

                    rpar = New RelEParagrafo(rl)
                    ' A free-form shape may have several contours, and each contour's vertices are
                    ' listed in turn below.
                    rpar.Inserisci(" Forma libera composta da " & PL1_pil_flib_numContorni(i).ToString & " contorni, coordinate vertici:")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    ' Walks the contours of shape i. A zero contour count prints no contour lines,
                    ' but the blank line and the drawing still follow.
                    For j = 0 To PL1_pil_flib_numContorni(i) - 1

                        rpar = New RelEParagrafo(rl)
                        rpar.Inserisci("- Contorno " & (j + 1).ToString + " :")

                        ' k runs from 0 up to and including PL1_pil_flib_numVert(i, j), and the
                        ' coordinates are read from the three-index X and Y arrays at (i, j, k).
                        For k = 0 To PL1_pil_flib_numVert(i, j)

                            rpar = New RelEParagrafo(rl)
                            ' Each vertex gets its own paragraph, numbered from 1 and formatted as
                            ' "v.1(x;y),".
                            rpar.Inserisci("v." & (k + 1).ToString + "(" & PL1_pil_flib_X(i, j, k).ToString + ";" & PL1_pil_flib_Y(i, j, k).ToString + "),")

                        Next

                    Next

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    ' Draws free-form shape i into its temp file before the image element
                    ' references it.
                    SalvaImmaginePilastroFlibera(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaBicchiere(tipo_bicch.pil_formaLibera, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                End If
            Next

            ' fine pilastri/bicchieri---------------------------------------

            'no travi

            Dim cont As Integer
            ' Counts the beams whose type is nessuno. When the count equals PL1_n_travi, there is
            ' no beam to list. This includes the case of zero beams, where the loop does not run
            ' and 0 = 0.
            cont = 0
            For i = 0 To PL1_n_travi - 1
                If PL1_tipo_trave(i) = tipo_trave.nessuno Then
                    cont = cont + 1
                End If
            Next

            ' The early Exit Sub leaves from inside the Try, so it bypasses the restore call that
            ' follows End Try. UnVisRelSalva is therefore called here explicitly before leaving,
            ' to keep the restore on every exit.
            If cont = PL1_n_travi Then
                'ripristino unita,valori,sistemi decimali trattati dalla relazione
                UnVisRelSalva(cms_old, opt_old)
                Exit Sub
            End If

            ' The beam section is reached only when at least one beam has a type other than
            ' nessuno.
            rtit = New RelETitolo(" - Tipologie Travi.", 2, rl)
            cont_titolo_liv1 = cont_titolo_liv1 + 1

            'stampo solo gli elementi utilizzati

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" Elenco delle tipologie Travi create ed utilizzate in pianta :")

            rpar = New RelEParagrafo(rl)
            rpar.Inserisci(" ")

            ' rettangolari
            For i = 0 To PL1_tr_rett_numero - 1

                ' Usage filter for rectangular beam types, on indices of the PL1_tr_rett_ arrays.
                If TipoTraviUtilizzato(tipo_trave.rettangolare, i) Then

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaTrave(tipo_trave.rettangolare, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    ' Beams print only the descriptive line from TipoTraveStringaTrave and a
                    ' drawing. No dimensions are written separately here.
                    rpar.Inserisci(TipoTraveStringaTrave(tipo_trave.rettangolare, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    ' Draws rectangular beam i into a new temp file before the image element reads
                    ' that path.
                    SalvaImmagineTraveRett(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaTrave(tipo_trave.rettangolare, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                End If

            Next

            ' a T
            For i = 0 To PL1_tr_aT_numero - 1

                ' Same pattern for T beams, using their own count and the tipo_trave.aT helpers.
                If TipoTraviUtilizzato(tipo_trave.aT, i) Then

                    'numero titolo liv2
                    'titolo caption immagine
                    Dim rtest As New RelTesto(" - " & EtichettaTrave(tipo_trave.aT, i) & " :")
                    rtest.StileCrea()
                    rtest.Stile.Grassetto = True
                    rtest.Stile.Corsivo = True
                    rpar.Inserisci(rtest)

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(TipoTraveStringaTrave(tipo_trave.aT, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")

                    percorso = System.IO.Path.GetTempFileName()

                    ' Draws T beam i. Its caption repeats the EtichettaTrave label from the bold
                    ' heading.
                    SalvaImmagineTraveAt(percorso, i)

                    rImg = New RelEImmagine(percorso, RelImmagine.RelImgFormato.Jpeg, RelStileImm.RelDimImmagine.NonSpecificate, Convert.ToSingle(g_dp.ParGlo(1).ParDouble(0)), Convert.ToSingle(g_dp.ParGlo(1).ParDouble(1)), rl)
                    rImg.DidInserisci(EtichettaTrave(tipo_trave.aT, i))

                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                    rpar = New RelEParagrafo(rl)
                    rpar.Inserisci(" ")
                End If

            Next


        Catch ex As Exception

            'ripristino unita,valori,sistemi decimali trattati dalla relazione
            UnVisRelSalva(cms_old, opt_old)
            ' Throw with no argument rethrows the same exception with its original stack trace,
            ' after the units have been reset on the line above.
            Throw

        End Try

        'ripristino unita,valori,sistemi decimali trattati dalla relazione
        UnVisRelSalva(cms_old, opt_old)


    End Sub

End Module
