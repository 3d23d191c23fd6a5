' Appends a "structural elements" chapter to a report. It adds a level-2 title, then optional
' level-3 subsections for the wall and footing, piles, shear key, tiebacks/constraints and corbel,
' each enabled by a report checkbox flag and, for most, also by a flag saying the element exists.
' Each drawing is rendered by Img_Geometria or Img_Sezioni into a new temporary file and then
' embedded as a PNG image element. Every label is passed to lin_txt_ in both languages together
' with lc. One drawing-options object is reconfigured before each drawing, and module-level label
' options are changed only for the duration of the pile drawing.
Imports MideVan

Namespace TorreVik
Partial Module Relazione

#Region "Relazione"


    ''' <summary>
    ''' Elements are built with rl as their owner and never added explicitly, so the order of the
    ''' constructor calls here is the order in the report; tit, par, img and txt are only reused
    ''' handles.
    ''' </summary>
    Public Sub Cap_Parti(ByVal rl As MideVan.RelRelazione, ByVal lc As String)

        Dim tmp_f_name As String
        ' Shared by every drawing in this method; each subsection calls its own ImpostaDefault_
        ' method on it right before drawing.
        Dim op As New OpzioniDisegno
        Dim img As RelEImmagine
        Dim par As RelEParagrafo
        Dim txt As RelTesto
        Dim tit As RelETitolo
        Dim s_tab As New RelStileTes With {.CarAltezza = 8}
        ' Default style used for all the indented detail lines of piles, tiebacks and constraints.
        Dim s_norm As New RelStileTes
        Dim s_ita As New RelStileTes With {.Corsivo = True}
        Dim uni As UMisConvenzioni = UMisConvenzioni.Predefinito
        Dim txt_uni As UMis.OpzTesto = UMis.OpzTesto.Predefinito

        ' Chapter heading is level 2; every subsection below uses level 3.
        tit = New RelETitolo(lin_txt_("- Elementi strutturali", "- Structural elements", lc), 2, rl)
        ' A paragraph holding a single space works as vertical spacing after a title.
        par = New RelEParagrafo(rl) : par.Inserisci(" ")

        If rel_cb_5 Then
            ' The wall subsection depends only on its report flag, not on any presence flag,
            ' because every model has a wall.
            tit = New RelETitolo(lin_txt_("- Muro e fondazione", "- Wall and footing", lc), 3, rl)
            par = New RelEParagrafo(rl) : par.Inserisci(" ")
            ' GetTempFileName creates a new empty file with a unique name and returns its path;
            ' the drawing routine then writes the image into that path.
            tmp_f_name = IO.Path.GetTempFileName()
            op.ImpostaDefault_Muro()
            Img_Geometria(tmp_f_name, op, lc)
            ' Every image in this chapter gets the same pair of size values from ParGlo(1)
            ' (indices 0 and 1), so all drawings come out at the same dimensions.
            img = New RelEImmagine(tmp_f_name,
                                   RelImmagine.RelImgFormato.PNG,
                                   RelStileImm.RelDimImmagine.BaseEsatta,
                                   CSng(g_dp.ParGlo(1).ParDouble(0)),
                                   CSng(g_dp.ParGlo(1).ParDouble(1)),
                                   rl)

            ' Section drawings are reachable only inside the wall subsection, so they need both
            ' rel_cb_5 and rel_cb_6.
            If rel_cb_6 Then
                ' Sections are indexed from 0 to se2_nro - 1; a section is listed only if
                ' co3_sezione_utilizzata_ reports it as used, so unused ones leave no gap or
                ' caption.
                For i As Integer = 0 To se2_nro - 1
                    If co3_sezione_utilizzata_(i) Then
                        par = New RelEParagrafo(rl) : par.Inserisci(" ")
                        par = New RelEParagrafo(rl) : par.Inserisci(se2_descr(i) & ":")
                        tmp_f_name = IO.Path.GetTempFileName()
                        ' Unlike Img_Geometria, this call receives only the section index, with no
                        ' drawing options and no language code.
                        Img_Sezioni(tmp_f_name, i)
                        ' The small caption above the image marks the front side and the one below
                        ' marks the back side, giving the section drawing its orientation.
                        par = New RelEParagrafo(rl)
                        txt = New RelTesto(lin_txt_("(valle)", "front", lc))
                        ' StileCrea is called before the style is used because Stile is read right
                        ' after it; the caption is set to height 8.
                        txt.StileCrea() : txt.Stile.CarAltezza = 8
                        par.Inserisci(txt)
                        img = New RelEImmagine(tmp_f_name,
                                               RelImmagine.RelImgFormato.PNG,
                                               RelStileImm.RelDimImmagine.BaseEsatta,
                                               CSng(g_dp.ParGlo(1).ParDouble(0)),
                                               CSng(g_dp.ParGlo(1).ParDouble(1)),
                                               rl)
                        par = New RelEParagrafo(rl)
                        txt = New RelTesto(lin_txt_("(monte)", "back", lc))
                        txt.StileCrea() : txt.Stile.CarAltezza = 8
                        par.Inserisci(txt)
                    End If
                Next
            End If
        End If

        'PALI
        'PALI
        'PALI
        If rel_cb_7 AndAlso ESG1_pali_si Then
            tit = New RelETitolo(lin_txt_("- Pali", "- Piles", lc), 3, rl)
            par = New RelEParagrafo(rl) : par.Inserisci(" ")
            tmp_f_name = IO.Path.GetTempFileName()
            op.ImpostaDefault_Pali()
            ' The current global label options are saved and forced on with a text height of 3
            ' while the piles are drawn, then restored, so the other drawings are not affected.
            Dim dep As Single = opz_h_txt_str
            Dim dep2 As Boolean = opz_etich_stringate
            opz_etich_stringate = True
            opz_h_txt_str = 3.0F
            Img_Geometria(tmp_f_name, op, lc)
            opz_etich_stringate = dep2
            opz_h_txt_str = dep
            img = New RelEImmagine(tmp_f_name,
                                   RelImmagine.RelImgFormato.PNG,
                                   RelStileImm.RelDimImmagine.BaseEsatta,
                                   CSng(g_dp.ParGlo(1).ParDouble(0)),
                                   CSng(g_dp.ParGlo(1).ParDouble(1)),
                                   rl)
            ' One block per pile row; the index starts at 0 but the printed number starts at 1, so
            ' i = 1 prints "Row 2:".
            For i As Integer = 0 To ESG1_pali_num - 1
                par = New RelEParagrafo(rl) : par.Inserisci(lin_txt_("Fila ", "Row ", lc) & (i + 1).ToString & ":")
                par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- lunghezza = ", "- length = ", lc) & ESG1_pali_lung(i).ToString & " cm", s_norm)
                par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- interasse = ", "- spacing = ", lc) & ESG1_pali_dst_P(i).ToString & " cm", s_norm)
                par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- scostamento iniziale = ", "- start offset = ", lc) & ESG1_pali_scos(i).ToString & " cm", s_norm)
                par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- dist. bordo fondazione = ", "- foundation edge distance = ", lc) & ESG1_pali_dst_F(i).ToString & " cm", s_norm)
                par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- inclinazione = ", "- inclination angle = ", lc) & ESG1_pali_incl(i).ToString & " °", s_norm)
                ' The pile type goes through the two-argument lin_txt_ with only lc, so the type
                ' value itself is turned into the label rather than picking one of two literals.
                par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- tipo  = ", "- type = ", lc) & lin_txt_(ESG1_pali_tipo(i), lc), s_norm)
                par = New RelEParagrafo(rl)
                ' True means a pinned head; False means fixed.
                If ESG1_pali_cern(i) Then
                    par.Inserisci(vbTab & lin_txt_("- vincolo  = cerniera", "- constraint type = pinned", lc), s_norm)
                Else
                    par.Inserisci(vbTab & lin_txt_("- vincolo  = incastro", "- constraint type = fixed", lc), s_norm)
                End If
                ' Micropiles list three diameters (inner, outer, drilling); every other type lists
                ' only the concrete diameter.
                If ESG1_pali_tipo(i) = Tipo_Palo.micropalo Then
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- Ø interno micropalo = ", "- micropile inside Ø = ", lc) & ESG1_pali_micro_dI(i).ToString & " cm", s_norm)
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- Ø esterno micropalo = ", "- micropile outside Ø = ", lc) & ESG1_pali_micro_dE(i).ToString & " cm", s_norm)
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- Ø perforazione = ", "- drilling Ø = ", lc) & ESG1_pali_micro_dB(i).ToString & " cm", s_norm)
                Else
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- Ø calcestruzzo = ", "- cement grout Ø = ", lc) & ESG1_pali_cls_diam(i).ToString & " cm", s_norm)
                End If
            Next
        End If

        'DENTE
        'DENTE
        'DENTE
        If rel_cb_8 AndAlso ESG1_dent_si Then
            tit = New RelETitolo(lin_txt_("- Dente", "- Shear key", lc), 3, rl)
            par = New RelEParagrafo(rl) : par.Inserisci(" ")
            tmp_f_name = IO.Path.GetTempFileName()
            op.ImpostaDefault_Dente()
            Img_Geometria(tmp_f_name, op, lc)
            img = New RelEImmagine(tmp_f_name,
                                   RelImmagine.RelImgFormato.PNG,
                                   RelStileImm.RelDimImmagine.BaseEsatta,
                                   CSng(g_dp.ParGlo(1).ParDouble(0)),
                                   CSng(g_dp.ParGlo(1).ParDouble(1)),
                                   rl)
        End If

        'TIRANTI/VINCOLI
        'TIRANTI/VINCOLI
        'TIRANTI/VINCOLI
        If rel_cb_9 AndAlso (ESG1_tirt_si Or VINC1_Si) Then
            ' One shared title and drawing cover tiebacks and constraints, shown when either kind
            ' is present.
            tit = New RelETitolo(lin_txt_("- Tiranti/Vincoli", "- Tiebacks/Constraints", lc), 3, rl)
            par = New RelEParagrafo(rl) : par.Inserisci(" ")
            tmp_f_name = IO.Path.GetTempFileName()
            op.ImpostaDefault_Tirante()
            Img_Geometria(tmp_f_name, op, lc)
            img = New RelEImmagine(tmp_f_name,
                                   RelImmagine.RelImgFormato.PNG,
                                   RelStileImm.RelDimImmagine.BaseEsatta,
                                   CSng(g_dp.ParGlo(1).ParDouble(0)),
                                   CSng(g_dp.ParGlo(1).ParDouble(1)),
                                   rl)

            ' Tieback rows are listed only if tiebacks exist, because the subsection may have been
            ' opened for constraints alone.
            If ESG1_tirt_si Then
                For i As Integer = 0 To ESG1_tirt_num - 1
                    par = New RelEParagrafo(rl) : par.Inserisci(lin_txt_("Fila ", "Row ", lc) & (i + 1).ToString & ":")
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- descrizione = ", "- description = ", lc) & ESG1_tirt_desc(i), s_norm)
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- interasse = ", "- spacing = ", lc) & ESG1_tirt_dst_T(i).ToString & " cm", s_norm)
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- scostamento iniziale = ", "- start offset = ", lc) & ESG1_tirt_scos(i).ToString & " cm", s_norm)
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- quota = ", "- height (coord.) = ", lc) & ESG1_tirt_z(i).ToString & " cm", s_norm)
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- inclinazione = ", "- inclination angle = ", lc) & ESG1_tirt_incl(i).ToString & " °", s_norm)
                    par = New RelEParagrafo(rl)
                    par.Inserisci(vbTab & lin_txt_("- lung. libera = ", "- free length (unbonded) = ", lc) & ESG1_tirt_Llib(i).ToString & " cm", s_norm)
                    par = New RelEParagrafo(rl)
                    par.Inserisci(vbTab & lin_txt_("- lung. sigillata = ", "- fixed length (bonded) = ", lc) & ESG1_tirt_Lsig(i).ToString & " cm", s_norm)

                    ' The initial 100 is always replaced: a pretension of zero or less takes
                    ' global parameter 23, and any positive pretension takes parameter 22. For
                    ' example, PreT = 0 uses index 23 and PreT = 5000 uses index 22.
                    Dim txt_lsig As Double = 100.0
                    If ESG1_tirt_PreT(i) <= 0 Then
                        txt_lsig = g_dp.ParGlo(0).ParDouble(23)
                    Else
                        txt_lsig = g_dp.ParGlo(0).ParDouble(22)
                    End If
                    par = New RelEParagrafo(rl)
                    ' N1 formats the percentage with one decimal digit and culture-dependent
                    ' separators, so a value of 35 prints as "35.0 [%]" under an English culture.
                    par.Inserisci(vbTab & lin_txt_("- lung. sigillata deformabile = ", "- deformable fixed length (bonded) = ", lc) &
                                  String.Format("{0:N1} [%]", txt_lsig), s_norm)

                    par = New RelEParagrafo(rl)
                    par.Inserisci(vbTab & lin_txt_("- area acciaio = ", "- tendon area = ", lc) & ESG1_tirt_Area(i).ToString & " cm2", s_norm)
                    par = New RelEParagrafo(rl)
                    par.Inserisci(vbTab & lin_txt_("- pretensione = ", "- prestress level = ", lc) & ESG1_tirt_PreT(i).ToString & " daN", s_norm)
                Next
            End If

            If VINC1_Si Then
                ' A spacer separates the constraint list from any tieback rows printed above it.
                par = New RelEParagrafo(rl) : par.Inserisci(" ")
                For i As Integer = 0 To VINC1_num - 1
                    par = New RelEParagrafo(rl) : par.Inserisci(lin_txt_("Vincolo ", "Constraint ", lc) & (i + 1).ToString & ":")
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- descrizione = ", "- description = ", lc) & VINC1_desc(i), s_norm)
                    par = New RelEParagrafo(rl) : par.Inserisci(vbTab & lin_txt_("- quota = ", "- height (coord.) = ", lc) & VINC1_quota(i).ToString & " cm", s_norm)
                    ' Rotation code 1 means free; any other value is reported as fixed, together
                    ' with its imposed rotation in degrees.
                    If VINC1_tp_Rotaz(i) = 1 Then
                        par = New RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- rotazione = libera", "- rotation = free", lc), s_norm)
                    Else
                        par = New RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- rotazione = impedita (valore imposto = ", "- rotation = fixed (value = ", lc) & VINC1_tp_Rotaz_imp(i).ToString & "°)", s_norm)
                    End If
                    ' Translation code 0 means an imposed displacement in cm, code 2 means an
                    ' elastic support with stiffness in daN/cm, and every other value is reported
                    ' as free.
                    If VINC1_tp_Trasl(i) = 0 Then
                        par = New RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- traslazione = impedita (valore imposto = ", "- translation = fixed (value = ", lc) & VINC1_tp_Trasl_imp(i).ToString & " cm)", s_norm)
                    ElseIf VINC1_tp_Trasl(i) = 2 Then
                        par = New RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- traslazione = impedita (rigidezza vincolo = ", "- translation = fixed (stiffness = ", lc) & VINC1_tp_Trasl_rig(i).ToString & " daN/cm)", s_norm)
                    Else
                        par = New RelEParagrafo(rl)
                        par.Inserisci(vbTab & lin_txt_("- traslazione = libera", "- translation = free", lc), s_norm)
                    End If
                Next
            End If
        End If

        'MENSOLA
        'MENSOLA
        'MENSOLA
        If rel_cb_10 AndAlso ESG1_mensM_si Then
            ' The corbel subsection needs both its report flag and ESG1_mensM_si, and adds only a
            ' title and a spacer paragraph.
            tit = New RelETitolo(lin_txt_("- Mensola", "- Corbel", lc), 3, rl)
            par = New RelEParagrafo(rl) : par.Inserisci(" ")

        End If

    End Sub

#End Region

End Module
End Namespace
