' Writes the reinforcement chapter of a report and renders drawings of the structure to JPEG
' files. Capitolo_9 adds a heading and then stops early if AnalisiStrOK is False. Otherwise it
' goes through each square plinth type in use and then each rectangular one, writing dimensions,
' the governing column or pocket, bottom and top bars and the bar distribution. For each type it
' renders a drawing to a temporary file and embeds it, then passes the report on to Cap_Computo.
' Every SalvaImmagine routine does the same steps: build a CadDisegno, set its scale, draw into it
' from the module-level PL arrays, rasterise it with Cad.ImmagineBitmap and save it as a JPEG at
' the given path.
Option Strict Off
Option Explicit On
Imports MideVan


Partial Module ModuloRelazione

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub Capitolo_9(ByVal rl As MideVan.RelRelazione)

        ' One loop counter serves both the square loop and the rectangular loop, one after the
        ' other.
        Dim i As Integer
        ' Holds the temporary file path for the current plinth drawing and is overwritten on every
        ' reported plinth.
        Dim e As String
        ' t1 is filled for square plinths and t2 for rectangular ones, and each is used for the
        ' label and the drawing of the same iteration.
        Dim t1, t2 As tipo_bicch

        Dim cindice As Integer = 0
        Dim uni As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim uniOpz As MideVan.UMis.OpzTesto = MideVan.UMis.OpzTesto.Predefinito

        Dim im As MideVan.RelEImmagine
        Dim pr As MideVan.RelEParagrafo
        Dim txt As MideVan.RelTesto

        ' Level-1 chapter heading. Every report element below is constructed against the same
        ' report object rl.
        Dim titolo As MideVan.RelETitolo = New MideVan.RelETitolo("- Armature.", 1, rl)
        cindice = cindice + 1         '==================

        ' The pr variable is reassigned for each new paragraph, so text inserted after a
        ' reassignment goes into that newest paragraph only.
        pr = New MideVan.RelEParagrafo(rl)
        pr.Inserisci(" ")

        pr = New MideVan.RelEParagrafo(rl)
        pr.Inserisci(" ")

        ' Without a successful analysis only a notice is written. The subheading, both plinth
        ' loops and Cap_Computo are all skipped.
        If AnalisiStrOK = False Then
            pr = New MideVan.RelEParagrafo(rl)
            pr.Inserisci("Non è stato possibile creare armature. ")

            pr = New MideVan.RelEParagrafo(rl)
            pr.Inserisci("")

            Exit Sub
        End If

        ' Level-2 subheading; every plinth section below sits under it.
        titolo = New MideVan.RelETitolo(" - Caratteristiche armatura.", 2, rl)

        ' This blank paragraph is still referenced by pr when the first reported plinth inserts
        ' its bold label, so that label joins this paragraph and does not start its own.
        pr = New MideVan.RelEParagrafo(rl)
        pr.Inserisci(" ")

        ' xx, yy and z1 receive the plinth sizes in cm and Vol its volume. They are read straight
        ' after CalcoloVolumeQuadRett with no other assignment, so the code relies on that call to
        ' set them.
        Dim xx, x, yy, y, z, z1 As Double
        Dim nb As Integer
        Dim Vol As Double

        ' Runs over indices 0 to PL1_pl_quad_numero - 1; a count of zero skips square plinths
        ' entirely.
        For i = 0 To PL1_pl_quad_numero - 1

            ' Only plinth types for which TipoPlintoUtilizzato returns True get a section; unused
            ' types produce no output at all.
            If TipoPlintoUtilizzato(tipo_plinto.quadrato, i, 0) = True Then

                ' The label is inserted into the paragraph pr still points to, which is the last
                ' blank paragraph of the previous section or the one created before the loop.
                txt = New MideVan.RelTesto(" - " & EtichettaPlinto(tipo_plinto.quadrato, i) & " :")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                txt.Stile.Corsivo = True
                pr.Inserisci(txt)

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                pr = New MideVan.RelEParagrafo(rl)
                ' A new paragraph receives the string from TipoPlintoStringaPlinti for this type.
                pr.Inserisci(TipoPlintoStringaPlinti(tipo_plinto.quadrato, i))
                '=====================================

                CalcoloVolumeQuadRett(i, tipo_plinto.quadrato, Vol, xx, yy, z1)

                '--------
                pr = New MideVan.RelEParagrafo(rl)
                ' Volume is divided by 1,000,000 to turn cm³ into m³: for example 200 × 200 × 80
                ' cm gives 3,200,000 cm³ and prints as 3.2 mc. ToString follows the current
                ' culture, so the decimal separator depends on the machine's locale.
                pr.Inserisci("Dimensioni = " & xx.ToString & " cm x " & yy.ToString & " cm x " & z1.ToString & " cm , Volume = " & (Vol / 1000000).ToString & " mc")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                '==============
                TipoPilastroSuTipoPlinto(tipo_plinto.quadrato, i, t1, nb)
                ' TipoPilastroSuTipoPlinto sets t1 and nb just above. The same pair is labelled
                ' here and later passed to the drawing routine, so text and image describe the
                ' same column or pocket.
                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" Pilastro/Bicchiere di massimo ingombro rilevato per il tipo di plinto ed usato per il calcolo  " & "dell'armatura = " & EtichettaBicchiere(t1, nb))

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                '-----
                pr = New MideVan.RelEParagrafo(rl)
                txt = New MideVan.RelTesto("- Armatura Inferiore : ")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                pr.Inserisci(txt)

                pr = New MideVan.RelEParagrafo(rl)
                ' Exactly one of the three bottom-bar shapes is named. Any other value of
                ' PL6_quad_tipoInf leaves this paragraph empty.
                If PL6_quad_tipoInf(i) = tipo_ferro_inf.dritto Then
                    pr.Inserisci("Tipo di armatura scelta = Ferro Dritto ")
                ElseIf PL6_quad_tipoInf(i) = tipo_ferro_inf.un_piego Then
                    pr.Inserisci("Tipo di armatura scelta = Ferro Un Piego ")
                ElseIf PL6_quad_tipoInf(i) = tipo_ferro_inf.due_pieghi Then
                    pr.Inserisci("Tipo di armatura scelta = Ferro Due Pieghi ")
                End If


                ' PL7_quad_camp_puntatF(i, 0, 0, 0) gives an index into PL8_fer_phi for the bottom
                ' layer. The top layer below uses 1 as the second index.
                x = PL8_fer_phi(PL7_quad_camp_puntatF(i, 0, 0, 0))

                pr = New MideVan.RelEParagrafo(rl)
                ' The diameter is held in cm and multiplied by 10 for mm, so 1.6 prints as 16 mm.
                pr.Inserisci("Diametro ferri = " & (x * 10).ToString & " mm")

                pr = New MideVan.RelEParagrafo(rl)
                ' r2 is printed as bottom cover and r1 as side cover. The number is joined with &,
                ' so it is converted using the current culture.
                pr.Inserisci("Copriferro inferiore =" & PL6_quad_inf_r2(i) & " cm")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci("Copriferro laterale =" & PL6_quad_inf_r1(i) & " cm")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")



                '----------
                pr = New MideVan.RelEParagrafo(rl)
                txt = New MideVan.RelTesto("- Armatura Superiore : ")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                pr.Inserisci(txt)

                ' When there are no top bars, a single sentence replaces the whole top-bar block
                ' (type, diameter and covers).
                If PL6_quad_tipoSup(i) = tipo_ferro_sup.nessuno Then

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci(" Armatura superiore non presente. ")

                Else


                    pr = New MideVan.RelEParagrafo(rl)
                    ' Only the straight and single-bend shapes are named for the top layer; any
                    ' other non-empty value leaves the paragraph blank.
                    If PL6_quad_tipoSup(i) = tipo_ferro_sup.dritto Then
                        pr.Inserisci("Tipo di armatura scelta = Ferro Dritto ")
                    ElseIf PL6_quad_tipoSup(i) = tipo_ferro_sup.un_piego Then
                        pr.Inserisci("Tipo di armatura scelta = Ferro Un Piego ")
                    End If

                    ' Second index 1 selects the top-layer entry of the same pointer table used
                    ' for the bottom bars.
                    y = PL8_fer_phi(PL7_quad_camp_puntatF(i, 1, 0, 0))
                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci("Diametro ferri = " & (y * 10).ToString & " mm")

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci("Copriferro inferiore =" & PL6_quad_sup_r2(i) & " cm")

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci("Copriferro laterale =" & PL6_quad_sup_r1(i) & " cm")

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci(" ")

                End If


                '----------------------
                '----- distribuzione armatura
                pr = New MideVan.RelEParagrafo(rl)
                txt = New MideVan.RelTesto("- Tipo Distribuzione Armatura : ")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                pr.Inserisci(txt)

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")


                pr = New MideVan.RelEParagrafo(rl)
                ' Distribution code 1 is uniform, 2 concentrates PL6_quad_distrCono_p1 percent
                ' under the column cone, and 3 puts PL6_quad_distrPali_p1 percent of the bottom
                ' bars over the piles. Any other code writes nothing.
                If PL6_quad_distr(i) = 1 Then
                    pr.Inserisci(" E' stata scelta una distribuzione dell'armatura uniforme per tutta la larghezza del plinto.")
                ElseIf PL6_quad_distr(i) = 2 Then

                    pr.Inserisci(" E' stata scelta una distribuzione dell'armatura concentrata del  " & PL6_quad_distrCono_p1(i).ToString & " % dell'armatura totale al di sotto del cono del pilastro .")

                    ' The top-bar sentence is appended to the same paragraph. True means the top
                    ' bars stay uniform, and False means they follow the same concentration.
                    If PL6_quad_distrCono_sup(i) = True Then
                        pr.Inserisci(" L'armatura superiore è stata disposta in modo uniforme.")
                    Else
                        pr.Inserisci(" Anche l'armatura superiore è stata disposta in tale modo.")
                    End If

                ElseIf PL6_quad_distr(i) = 3 Then
                    pr.Inserisci(" E' stata scelta una distribuzione dell'armatura tale che il " & PL6_quad_distrPali_p1(i).ToString & " %  dell'armatura inferiore sia disposta sopra ai pali.")
                End If


                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")
                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                '---------
                e = System.IO.Path.GetTempFileName

                ' GetTempFileName has just created an empty, uniquely named .tmp file. The drawing
                ' is written over it here, before the image element below is built from that path,
                ' so the element refers to a file that already holds the picture.
                SalvaImmagineArmaturaPLinto(e, tipo_plinto.quadrato, i, t1, nb)
                '---------

                im = New MideVan.RelEImmagine(e, MideVan.RelImmagine.RelImgFormato.Jpeg, MideVan.RelStileImm.RelDimImmagine.NonSpecificate, CSng(g_dp.ParGlo(1).ParDouble(0)), CSng(g_dp.ParGlo(1).ParDouble(1)), rl)
                ' The image gets the plinth label as its caption. Its last two constructor
                ' arguments come from g_dp.ParGlo(1).ParDouble(0) and (1), converted to Single,
                ' and are the same for every plinth image.
                im.DidInserisci(EtichettaPlinto(tipo_plinto.quadrato, i))

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

            End If

        Next

        '-- rettangolari
        For i = 0 To PL1_pl_rett_numero - 1

            ' Mirrors the square loop using the PL6_rett and PL7_rett arrays. If no square plinth
            ' was reported, the label lands in the blank paragraph created before the square loop.
            If TipoPlintoUtilizzato(tipo_plinto.rettangolare, i, 0) = True Then
                txt = New MideVan.RelTesto(" - " & EtichettaPlinto(tipo_plinto.rettangolare, i) & " :")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                txt.Stile.Corsivo = True
                pr.Inserisci(txt)

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(TipoPlintoStringaPlinti(tipo_plinto.rettangolare, i))

                '=====================================

                CalcoloVolumeQuadRett(i, tipo_plinto.rettangolare, Vol, xx, yy, z1)

                '--------
                pr = New MideVan.RelEParagrafo(rl)
                ' Same cm to m³ conversion as for square plinths, with sizes from
                ' CalcoloVolumeQuadRett called with the rectangular type.
                pr.Inserisci("Dimensioni = " & xx.ToString & " cm x " & yy.ToString & " cm x " & z1.ToString & " cm , Volume = " & (Vol / 1000000).ToString & " mc")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")


                ' Writes into t2, separate from t1, and overwrites nb. The drawing call later in
                ' this iteration reads this t2 and nb pair.
                TipoPilastroSuTipoPlinto(tipo_plinto.rettangolare, i, t2, nb)

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" Pilastro/Bicchiere di massimo ingombro rilevato per il tipo di plinto ed usato per il calcolo  " & "dell'armatura = " & EtichettaBicchiere(t2, nb))

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                '========================================
                '----------
                '=== Armature
                pr = New MideVan.RelEParagrafo(rl)
                txt = New MideVan.RelTesto("- Armatura Inferiore : ")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                pr.Inserisci(txt)

                pr = New MideVan.RelEParagrafo(rl)
                ' As for square plinths, an unknown bottom-bar shape leaves the paragraph empty.
                If PL6_rett_tipoInf(i) = tipo_ferro_inf.dritto Then
                    pr.Inserisci("Tipo di armatura scelta = Ferro Dritto ")
                ElseIf PL6_rett_tipoInf(i) = tipo_ferro_inf.un_piego Then
                    pr.Inserisci("Tipo di armatura scelta = Ferro Un Piego ")
                ElseIf PL6_rett_tipoInf(i) = tipo_ferro_inf.due_pieghi Then
                    pr.Inserisci("Tipo di armatura scelta = Ferro Due Pieghi ")
                End If


                ' Bottom-bar diameter from the rectangular pointer table, with layer index 0.
                x = PL8_fer_phi(PL7_rett_camp_puntatF(i, 0, 0, 0))

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci("Diametro ferri = " & (x * 10).ToString & " mm")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci("Copriferro inferiore =" & PL6_rett_inf_r2(i) & " cm")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci("Copriferro laterale =" & PL6_rett_inf_r1(i) & " cm")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                '----------
                pr = New MideVan.RelEParagrafo(rl)
                txt = New MideVan.RelTesto("- Armatura Superiore : ")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                pr.Inserisci(txt)

                If PL6_rett_tipoSup(i) = tipo_ferro_sup.nessuno Then

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci(" Armatura superiore non presente. ")

                Else

                    pr = New MideVan.RelEParagrafo(rl)
                    If PL6_rett_tipoSup(i) = tipo_ferro_sup.dritto Then
                        pr.Inserisci("Tipo di armatura scelta = Ferro Dritto ")
                    ElseIf PL6_rett_tipoSup(i) = tipo_ferro_sup.un_piego Then
                        pr.Inserisci("Tipo di armatura scelta = Ferro Un Piego ")
                    End If

                    ' The top-bar diameter is stored in z here, while the square loop uses y; each
                    ' is only printed straight away.
                    z = PL8_fer_phi(PL7_rett_camp_puntatF(i, 1, 0, 0))
                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci("Diametro ferri = " & (z * 10).ToString & " mm")

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci("Copriferro inferiore =" & PL6_rett_sup_r2(i) & " cm")

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci("Copriferro laterale =" & PL6_rett_sup_r1(i) & " cm")

                    pr = New MideVan.RelEParagrafo(rl)
                    pr.Inserisci(" ")

                End If

                '----------------------
                '----- distribuzione armatura
                pr = New MideVan.RelEParagrafo(rl)
                txt = New MideVan.RelTesto("- Tipo Distribuzione Armatura : ")
                txt.StileCrea()
                txt.Stile.Grassetto = True
                pr.Inserisci(txt)

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                pr = New MideVan.RelEParagrafo(rl)
                ' Same three distribution codes as for square plinths, read from the rett arrays;
                ' any other value writes nothing.
                If PL6_rett_distr(i) = 1 Then
                    pr.Inserisci(" E' stata scelta una distribuzione dell'armatura uniforme per tutta la larghezza del plinto.")
                ElseIf PL6_rett_distr(i) = 2 Then

                    pr.Inserisci(" E' stata scelta una distribuzione dell'armatura concentrata del  " & PL6_rett_distrCono_p1(i).ToString & " % dell'armatura totale al di sotto del cono del pilastro .")

                    ' True keeps the top bars uniform, and False says they follow the concentrated
                    ' layout.
                    If PL6_rett_distrCono_sup(i) = True Then
                        pr.Inserisci(" L'armatura superiore è stata disposta in modo uniforme.")
                    Else
                        pr.Inserisci(" Anche l'armatura superiore è stata disposta in tale modo.")
                    End If

                ElseIf PL6_rett_distr(i) = 3 Then
                    pr.Inserisci(" E' stata scelta una distribuzione dell'armatura tale che il " & PL6_rett_distrPali_p1(i).ToString & " %  dell'armatura inferiore sia disposta sopra ai pali.")
                End If


                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")
                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                '---------
                e = System.IO.Path.GetTempFileName

                ' Renders the rectangular plinth's reinforcement into the fresh temporary file,
                ' using the t2 and nb pair found earlier in this iteration.
                SalvaImmagineArmaturaPLinto(e, tipo_plinto.rettangolare, i, t2, nb)
                '---------

                im = New MideVan.RelEImmagine(e, MideVan.RelImmagine.RelImgFormato.Jpeg, MideVan.RelStileImm.RelDimImmagine.NonSpecificate, CSng(g_dp.ParGlo(1).ParDouble(0)), CSng(g_dp.ParGlo(1).ParDouble(1)), rl)
                ' Caption uses the rectangular plinth label. Image sizing comes from the same
                ' global ParDouble pair as for square plinths.
                im.DidInserisci(EtichettaPlinto(tipo_plinto.rettangolare, i))

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

                pr = New MideVan.RelEParagrafo(rl)
                pr.Inserisci(" ")

            End If

        Next


        ' Reached only when the analysis succeeded, after both loops, so its content follows all
        ' plinth sections.
        Cap_Computo(rl)


    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePunti(ByVal nf As String)
        ' Renders the plinth mesh with indices. The bitmap size argument comes from
        ' g_dp.ParGlo(1).ParInteger(3), the same value the other whole-site drawings use.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image

        d = New MideVan.CadDisegno
        d.ImpostaScala(0.8, 0, 0)
        '---------
        DisegnaMagliaPlinti(d)
        ' Indices are added after the mesh, on top of what is already drawn in d.
        AggiungiIndici(d, True)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        ' Save writes a JPEG to nf whatever extension the name has, replacing any existing file.
        ' Dispose then releases the GDI+ image.
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmagineTabVerTot(ByVal nf As String, ByVal nomi As Boolean)
        ' Draws the vertical-load summary table; nomi is passed straight to AggiungiInfoVerTot.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image
        ' p is handed to AggiungiInfoVerTot without being assigned here.
        Dim p As MideVan.G2dPunto


        ' The table is drawn with the module-level colour values tmp_col1 to tmp_col6, so the
        ' picture depends on whatever they hold when this is called.
        d = New MideVan.CadDisegno
        d.ImpostaScala(0.8, 0, 0)
        '---------

        AggiungiInfoVerTot(d, 2, p, 0.2, nomi, True, tmp_col1, tmp_col2, tmp_col3, tmp_col4, tmp_col5, tmp_col6)

        '---------
        m = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        ' Same JPEG save-then-dispose sequence as the other routines.
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePianta(ByVal nf As String)
        ' Plan view drawn at scale 0.7: beams, plinths, piles for each plinth, pockets, dimension
        ' lines and indices, in that order.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(0.7, 0, 0)
        '---------
        DisegnaTravi(d, False, False)
        DisegnaPlinti(d, Disegni.TipologiaDisegno.Standard, False)
        ' Piles are drawn one plinth at a time for indices 0 to PL1_n_plinti - 1, with the same
        ' flag set for every plinth.
        For ip As Integer = 0 To PL1_n_plinti - 1
            DisegnaPaliPlinti(d, ip, False, False, False, False, True, False, False, False)
        Next
        DisegnaBicchieri(d, Disegni.TipologiaDisegno.Standard, False)
        ' Dimension lines and then indices are added after every structural element.
        DisegnaQuote(d)
        AggiungiIndici(d, True)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        ' Bitmap size taken from g_dp.ParGlo(1).ParInteger(3).
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePlintoQuad(ByVal nf As String, ByVal ind As Integer)
        ' Single square plinth at the origin, drawn in the Tecnico style with its own rotation
        ' PL1_rotaz_plinto(ind), at scale 1.0.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaPlintoQuadrato(d, ind, 0, 0, PL1_rotaz_plinto(ind), 0, 1, Disegni.TipologiaDisegno.Tecnico, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        ' Single-element drawings use a fixed size argument of 200 for ImmagineBitmap instead of
        ' the global parameter.
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePlintoRett(ByVal nf As String, ByVal ind As Integer)
        ' Rectangular counterpart of the square plinth drawing, with the same origin, rotation
        ' source, style and fixed bitmap size.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaPlintoRettangolare(d, ind, 0, 0, PL1_rotaz_plinto(ind), 0, 1, Disegni.TipologiaDisegno.Tecnico, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePilastroQuad(ByVal nf As String, ByVal ind As Integer)
        ' Square column drawn with PL1_rotaz_bicch(ind) as rotation and 0.2 as the sixth argument;
        ' the rectangular and circular column routines differ only in the drawing call and that
        ' value.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaPilastroQuad(d, ind, 0, 0, PL1_rotaz_bicch(ind), 0.2, Disegni.TipologiaDisegno.Tecnico, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePilastroRett(ByVal nf As String, ByVal ind As Integer)
        ' Same as the square column, but calls DisegnaPilastroRett and passes 0.25.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaPilastroRett(d, ind, 0, 0, PL1_rotaz_bicch(ind), 0.25, Disegni.TipologiaDisegno.Tecnico, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePilastroFlibera(ByVal nf As String, ByVal ind As Integer)
        ' Unlike the other column drawings, DisegnaPilastroFlib is given no rotation from
        ' PL1_rotaz_bicch, only three flags and 0.25.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaPilastroFlib(d, ind, 0, 0, False, True, False, 0.25, Disegni.TipologiaDisegno.Tecnico, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePilastroCirc(ByVal nf As String, ByVal ind As Integer)
        ' Circular column drawn with the pocket rotation array and 0.2, at scale 1.0.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaPilastroCirc(d, ind, 0, 0, PL1_rotaz_bicch(ind), 0.2, Disegni.TipologiaDisegno.Tecnico, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePilastroBichQ(ByVal nf As String, ByVal ind As Integer)
        ' Tapered pocket drawn with 0.3 and rotation PL1_rotaz_bicch(ind).
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaBicchiereRastr(d, ind, 0, 0, PL1_rotaz_bicch(ind), 0.3, Disegni.TipologiaDisegno.Tecnico, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmagineTraveRett(ByVal nf As String, ByVal ind As Integer)
        ' Cross-section of rectangular beam ind in the Tecnico style, at the origin with scale
        ' 1.0.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaTraveRettangolareSezione(d, ind, 0, 0, Disegni.TipologiaDisegno.Tecnico)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmagineTraveAt(ByVal nf As String, ByVal ind As Integer)
        ' Same as the rectangular beam section, but calls DisegnaTraveATSezione.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaTraveATSezione(d, ind, 0, 0, Disegni.TipologiaDisegno.Tecnico)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 200)
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePaloCirc(ByVal nf As String, ByVal ind As Integer)
        ' Circular pile ind drawn through DisegnaPalo with fixed zero offsets and flags.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(1.0, 0, 0)
        '---------
        DisegnaPalo(d, 0, 0, tipo_pali.circolare, ind, 0, 0, 0, 0, False, False, True, False, False, False)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, 100)
        ' This drawing alone passes 100 to ImmagineBitmap instead of 200.
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmaginePiantaStratigr(ByVal nf As String)
        ' Plan view like SalvaImmaginePianta, but with the stratigraphy drawn first. Pockets are
        ' drawn here before the piles, whereas the plain plan draws piles first.
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        d.ImpostaScala(0.7, 0, 0)
        '---------
        DisegnaStratigrafia(d)
        DisegnaTravi(d, False, False)
        DisegnaPlinti(d, Disegni.TipologiaDisegno.Standard, False)
        DisegnaBicchieri(d, Disegni.TipologiaDisegno.Standard, False)
        ' Piles are added for indices 0 to PL1_n_plinti - 1, as in the plain plan view.
        For ip As Integer = 0 To PL1_n_plinti - 1
            DisegnaPaliPlinti(d, ip, False, False, False, False, True, False, False, False)
        Next
        DisegnaQuote(d)
        AggiungiIndici(d, True)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        ' Bitmap size again comes from the global ParInteger(3).
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' -----------------------------------------------------------------------------------------------------------
    Public Sub SalvaImmagineStratigrafia(ByVal nf As String, ByVal ind As Integer)
        Dim d As MideVan.CadDisegno
        Dim m As System.Drawing.Image


        d = New MideVan.CadDisegno
        ' Scale 0.07 is ten times smaller than the 0.7 used for plan views. The strata for ind are
        ' then drawn with the fixed arguments 1, -1, -1 and 0.
        d.ImpostaScala(0.07, 0, 0)
        '---------
        DisegnaStrati(d, ind, 1, -1, -1, 0)
        '---------
        m = MideVan.Cad.ImmagineBitmap(d, g_dp.ParGlo(1).ParInteger(3))
        ' Saved as JPEG at nf and the image disposed, as in every routine here.
        m.Save(nf, Imaging.ImageFormat.Jpeg)
        m.Dispose()
    End Sub

    ''' --------------------------------------------------------------------------------------------
End Module
