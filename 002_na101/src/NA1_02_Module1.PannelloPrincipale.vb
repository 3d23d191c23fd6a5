Partial Module NA1_02_Module1

    ' ROUTINE DEL PANNELLO PRINCIPALE: DATI INIZIALI, ARCHIVIO PROFILI, FILE *.NA101, DISEGNO

    Public Const NA1_30_ESTENSIONE As String = ".na101"

    ''' <summary>
    ''' Prepara i database e i dati di un nodo nuovo (profili dall'archivio, materiali di base).
    ''' </summary>
    Public Sub NA1_50_gen_inizializza()

        ' Both sestet sets are recreated as new empty objects.
        NA1_32_sol(0) = New NA1_20_sol
        NA1_32_sol(1) = New NA1_20_sol
        ' The drawing database takes the background colour. NA1_50_pnn2_disegno does nothing while
        ' dgfd is Nothing.
        dgfd = New dbGrafico_cond(NA1_34_coloresfondo)
        Call MA4_leggi_materiali_base(0)
        ' The profile names must be loaded before NA1_50_dati_default, which looks up profiles in
        ' that list.
        Call NA1_50_pro_leggi_nomi()
        Call NA1_50_dati_default()

    End Sub

    Public Sub NA1_50_dati_default()

        Dim ritorno As Integer

        ' An empty name marks the node as unsaved, so the save command falls back to "save as".
        NA1_31_nomenodo = ""
        NA1_31_faz_spe = 10 : NA1_31_faz_rientr = 5 : NA1_31_faz_lung = 180 : NA1_31_faz_alt = 120 : NA1_31_faz_incl = 0
        NA1_31_pia_spe = 15 : NA1_31_pia_larg = 220 : NA1_31_pia_alt = 200
        NA1_31_nerv_spe = 10 : NA1_31_nerv_num = 0
        NA1_31_bul_forauto = 1 : NA1_31_bul_foro = 22 : NA1_31_bul_e1 = 40 : NA1_31_bul_e2 = 60
        NA1_31_sald_lato1 = 6 : NA1_31_sald_lato2 = 6 : NA1_31_sald_tipover = 0
        NA1_31_flan_forze_contatto = 0 : NA1_31_flan_fine_trave = 0
        NA1_31_sol_deltaX_tipo = 1 : NA1_31_sol_deltaX_ass_valore = 0
        NA1_32_bul_dati.tipo = 6
        ' Only the first NA1_31_profili_numero entries are searched, so stale slots do not match.
        ' When the profile is missing, NA1_32_trv keeps its previous contents.
        If Array.IndexOf(NA1_31_profili_nome, "IPE300", 0, NA1_31_profili_numero) >= 0 Then Call NA1_50_pro_leggi("IPE300", NA1_32_trv, ritorno)
        If Array.IndexOf(NA1_31_profili_nome, "IPE160", 0, NA1_31_profili_numero) >= 0 Then Call NA1_50_pro_leggi("IPE160", NA1_32_arc, ritorno)
        ' Set 0 starts empty and local, so the panel and the dialog treat the sestets as
        ' hand-entered.
        Call NA1_50_sol_annulla(0)
        NA1_32_sol(0).locale = 1

    End Sub

#Region "Archivio profili"

    ''' <summary>
    ''' L'archivio dei profili, accanto al programma.
    ''' </summary>
    Public Function NA1_50_nomefile_profili_() As String

        ' The archive is a fixed file inside Gestionale.ge2_dir.dirpro.
        NA1_50_nomefile_profili_ = Gestionale.ge2_dir.dirpro & "\profpro.tx1"

    End Function

    ''' <summary>
    ''' Elenco dei profili a I dell'archivio in NA1_31_profili_nome.
    ''' </summary>
    Public Sub NA1_50_pro_leggi_nomi()

        Dim ritorno As Integer

        ' Only sections of type "SEZIONI_a_I" are listed.
        profili.legProf_cond.leggiNomiProfili(NA1_50_nomefile_profili_(), NA1_31_profili_numero, NA1_31_profili_nome, "SEZIONI_a_I", 0, ritorno)
        ' On a read failure the count is set to 0, so the profile combos stay empty.
        If ritorno = 0 Then NA1_31_profili_numero = 0

    End Sub

    ''' <summary>
    ''' Legge il profilo dall'archivio con le lunghezze in mm (area in cm2).
    ''' </summary>
    Public Sub NA1_50_pro_leggi(ByVal nome As String, ByVal datPro As profili.datiProfilo, ByRef ritorno As Integer)

        profili.legProf_cond.leggiProfilo(NA1_50_nomefile_profili_(), nome, datPro, ritorno, 1.0)

    End Sub

#End Region

#Region "File dati"

    Public Sub NA1_50_fil_salvafile(ByVal nomfil As String, ByRef ritorno As Integer)

        ' ritorno starts at 1 and becomes 0 only if an exception is caught.
        ritorno = 1
        Try
            ' Using closes the file even when a write throws.
            Using pf1 As New System.IO.StreamWriter(nomfil)
                ' The header line matches none of the keys, so NA1_50_fil_leggifile passes it on
                ' to the sestet reader.
                pf1.WriteLine("' " & Gestionale.ge2_TITOLOPROG & " " & Gestionale.ge2_RELEASE)
                ' Only the profile names are saved. NA1_50_fil_leggifile rebuilds the full section
                ' data from the archive.
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_trv.Nome, "NA1_32_trv")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_32_arc.Nome, "NA1_32_arc")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_faz_spe, "NA1_31_faz_spe")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_faz_rientr, "NA1_31_faz_rientr")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_faz_lung, "NA1_31_faz_lung")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_faz_alt, "NA1_31_faz_alt")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_faz_incl, "NA1_31_faz_incl")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_pia_spe, "NA1_31_pia_spe")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_pia_larg, "NA1_31_pia_larg")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_pia_alt, "NA1_31_pia_alt")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_nerv_spe, "NA1_31_nerv_spe")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_nerv_num, "NA1_31_nerv_num")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_bul_forauto, "NA1_31_bul_forauto")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_bul_foro, "NA1_31_bul_foro")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_bul_e1, "NA1_31_bul_e1")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_bul_e2, "NA1_31_bul_e2")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_sald_lato1, "NA1_31_sald_lato1")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_sald_lato2, "NA1_31_sald_lato2")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_sald_tipover, "NA1_31_sald_tipover")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_flan_forze_contatto, "NA1_31_flan_forze_contatto")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_flan_fine_trave, "NA1_31_flan_fine_trave")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_sol_deltaX_tipo, "NA1_31_sol_deltaX_tipo")
                VarBan.VarieBanali.SalvaDatoFile(pf1, NA1_31_sol_deltaX_ass_valore, "NA1_31_sol_deltaX_ass_valore")
                BU4_salva_dati_su_file(pf1, "NA1_32_bul_dati", NA1_32_bul_dati)
                ' Materials and sestets are written for set 0 only.
                MA4_salva_dati_su_file(pf1, 0)
                NA1_50_sol_salva_su_file(pf1, 0)
            End Using
        Catch ex As Exception
            MsgBox("Errore in scrittura del file " & nomfil & vbCr & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End Try
        ' The node name changes only after a complete write, so a failed save keeps the previous
        ' target.
        NA1_31_nomenodo = nomfil

    End Sub

    Public Sub NA1_50_fil_leggifile(ByVal nomfil As String, ByRef ritorno As Integer)

        Dim s1 As String
        Dim trv As String = "", arc As String = ""

        ritorno = 1
        ' Defaults come first, so any key missing from the file keeps its default value.
        Call NA1_50_dati_default()
        ' Every case flag up to and including NA1_30_MAXCAS_3D is cleared. Only cases the file
        ' reactivates end up checked.
        For i As Integer = 0 To NA1_30_MAXCAS_3D
            NA1_32_sol(0).cas_attivo_3d(i) = 0
        Next i
        Try
            Using pf1 As New System.IO.StreamReader(nomfil)
                s1 = pf1.ReadLine()
                While s1 IsNot Nothing
                    ' Each line is matched against the keys in order, and the first match jumps to
                    ' prossima. A line matching no key is handed to the sestet reader.
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, trv, "NA1_32_trv") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, arc, "NA1_32_arc") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_faz_spe, "NA1_31_faz_spe") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_faz_rientr, "NA1_31_faz_rientr") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_faz_lung, "NA1_31_faz_lung") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_faz_alt, "NA1_31_faz_alt") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_faz_incl, "NA1_31_faz_incl") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_pia_spe, "NA1_31_pia_spe") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_pia_larg, "NA1_31_pia_larg") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_pia_alt, "NA1_31_pia_alt") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_nerv_spe, "NA1_31_nerv_spe") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_nerv_num, "NA1_31_nerv_num") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_bul_forauto, "NA1_31_bul_forauto") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_bul_foro, "NA1_31_bul_foro") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_bul_e1, "NA1_31_bul_e1") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_bul_e2, "NA1_31_bul_e2") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_sald_lato1, "NA1_31_sald_lato1") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_sald_lato2, "NA1_31_sald_lato2") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_sald_tipover, "NA1_31_sald_tipover") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_flan_forze_contatto, "NA1_31_flan_forze_contatto") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_flan_fine_trave, "NA1_31_flan_fine_trave") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_sol_deltaX_tipo, "NA1_31_sol_deltaX_tipo") = 1 Then GoTo prossima
                    If VarBan.VarieBanali.recordfiledatAssegna_(s1, NA1_31_sol_deltaX_ass_valore, "NA1_31_sol_deltaX_ass_valore") = 1 Then GoTo prossima
                    If BU4_leggi_dati_da_file_(s1, "NA1_32_bul_dati", NA1_32_bul_dati) = 1 Then GoTo prossima
                    If MA4_leggi_dati_da_file_(s1, 0) = 1 Then GoTo prossima
                    Call NA1_50_sol_leggi_da_file_(s1, 0)
prossima:
                    s1 = pf1.ReadLine()
                End While
            End Using
        Catch ex As Exception
            MsgBox("Errore in lettura del file " & nomfil & vbCr & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End Try
        ' Profiles are read after the file is closed, using the names collected in trv and arc.
        If trv <> "" Then Call NA1_50_pro_leggi(trv, NA1_32_trv, ritorno)
        ' The second profile is read only if the first succeeded. ritorno is still 1 when no first
        ' profile name was found.
        If ritorno = 1 And arc <> "" Then Call NA1_50_pro_leggi(arc, NA1_32_arc, ritorno)
        ' The name is set even when a profile read failed. That failure shows only through
        ' ritorno.
        NA1_31_nomenodo = nomfil

    End Sub

#End Region

#Region "Relazione"

    ''' <summary>
    ''' Copia la relazione appena scritta accanto al file del nodo (o nella cartella di lavoro) con
    ''' il nome di default e la apre con il programma associato.
    ''' </summary>
    Public Sub NA1_50_rel_salva_e_apri(ByRef ritorno As Integer, Optional ByVal apri As Integer = 1)

        Dim nomerel As String

        ritorno = 1
        ' An unsaved node gets a name built from the working folder and Gestionale.ge2_INIFILE. A
        ' saved node uses the default report name of its file.
        If NA1_31_nomenodo = "" Then
            nomerel = Gestionale.ge2_dir.dirlav & "\" & "nodo_" & Gestionale.ge2_INIFILE
        Else
            nomerel = NA1_50_nomefile_default_rel_()
        End If
        ' The extension comes from the temporary report, so the copy keeps its format.
        nomerel = nomerel & System.IO.Path.GetExtension(re1.RL5_nomefile_tmp_(-1))
        Try
            ' The existing file is overwritten. A failure in the copy or in opening it is
            ' reported, and ritorno is set to 0.
            System.IO.File.Copy(re1.RL5_nomefile_tmp_(-1), nomerel, True)
            If apri = 1 Then Process.Start(nomerel)
        Catch ex As Exception
            MsgBox("Relazione: " & nomerel & vbCr & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, Gestionale.ge2_TITOLOPROG)
            ritorno = 0
        End Try

    End Sub

#End Region

#Region "Disegno"

    ''' <summary>
    ''' Vista del nodo lungo l'asse dell'arcareccio: trave principale di fianco con le nervature,
    ''' piastra e bulloni, fazzoletti e sezione dell'arcareccio.
    ''' </summary>
    Public Sub NA1_50_pnn2_disegno(ByVal pBox As System.Windows.Forms.PictureBox)

        Dim lt, zf, zb, hf As Double
        Dim i As Integer

        ' Nothing is drawn before NA1_50_gen_inizializza has created dgfd.
        If dgfd Is Nothing Then Exit Sub
        dgfd.svuotaDataBase()
        Call NA1_50_col_impostacolsfondo(dgfd, pBox)

        ' The drawn beam length is the larger of twice the plate width and the purlin width plus
        ' 100. For example, pia_larg 220 and arc.b 82 give max(440, 182) = 440.
        lt = Math.Max(2.0 * NA1_31_pia_larg, NA1_32_arc.b + 100.0)
        '------------------------------------------------------ trave principale di fianco
        Call NA1_50_pnn2_rettangolo(-lt / 2, -NA1_32_trv.h, lt / 2, 0.0, NA1_33_collin_base, "trave")
        dgfd.aggiungiLinea(-lt / 2, -NA1_32_trv.e, lt / 2, -NA1_32_trv.e, NA1_33_collin_base, 0.0, "trave", 0, 0)
        dgfd.aggiungiLinea(-lt / 2, -NA1_32_trv.h + NA1_32_trv.e, lt / 2, -NA1_32_trv.h + NA1_32_trv.e, NA1_33_collin_base, 0.0, "trave", 0, 0)
        '------------------------------------------------------ nervature
        zf = NA1_32_arc.b / 2 - NA1_31_faz_rientr - NA1_31_faz_spe / 2
        For i = 0 To NA1_31_nerv_num - 1
            ' One stiffener sits at 0. Two sit under the gussets at +zf and -zf. A count of 0
            ' draws none.
            If NA1_31_nerv_num = 1 Then zb = 0.0 Else zb = If(i = 0, zf, -zf)
            ' Stiffeners run between the inner faces of the two beam flanges.
            Call NA1_50_pnn2_rettangolo(zb - NA1_31_nerv_spe / 2, -NA1_32_trv.h + NA1_32_trv.e, zb + NA1_31_nerv_spe / 2, -NA1_32_trv.e, NA1_33_collin_sald, "nervatura")
        Next i
        '------------------------------------------------------ piastra e bulloni
        Call NA1_50_pnn2_rettangolo(-NA1_31_pia_larg / 2, 0.0, NA1_31_pia_larg / 2, NA1_31_pia_spe, NA1_33_collin_base, "piastra")
        ' Only bolts 0 and 1 are drawn in this view, as dash-dot axes from under the top flange to
        ' above the plate.
        For i = 0 To 1
            zb = NA1_50_coord_bul_Z_(i)
            dgfd.aggiungiLinea(zb, -NA1_32_trv.e - 10, zb, NA1_31_pia_spe + 10, NA1_33_collin_bul, 0.0, "bullone", 0, 0, 1, System.Drawing.Drawing2D.DashStyle.DashDot)
        Next i
        '------------------------------------------------------ fazzoletti e arcareccio
        hf = NA1_50_faz_altmedia_()
        Call NA1_50_pnn2_rettangolo(zf - NA1_31_faz_spe / 2, NA1_31_pia_spe, zf + NA1_31_faz_spe / 2, NA1_31_pia_spe + hf, NA1_33_collin_base, "fazzoletto")
        Call NA1_50_pnn2_rettangolo(-zf - NA1_31_faz_spe / 2, NA1_31_pia_spe, -zf + NA1_31_faz_spe / 2, NA1_31_pia_spe + hf, NA1_33_collin_base, "fazzoletto")
        If NA1_32_arc.h > 0 Then
            ' The purlin section is placed with its left edge at -b/2 and its base on top of the
            ' gussets.
            Call NA1_50_pnn2_disegno_profilo_I_secco(dgfd, NA1_32_arc, NA1_33_collin_sezioni, "arcareccio", -NA1_32_arc.b / 2, NA1_31_pia_spe + hf)
        End If

        ' The scale is fitted to the database before plotting, so the picture fills the box
        ' whatever the dimensions.
        dgfd.scalaOttimizzata(pBox)
        dgfd.plottoDatabase(pBox)

    End Sub

    ''' <summary>
    ''' The four sides are added in order, closing the outline back at (x1, y1).
    ''' </summary>
    Private Sub NA1_50_pnn2_rettangolo(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal collin As Integer, ByVal descr As String)

        dgfd.aggiungiLinea(x1, y1, x2, y1, collin, 0.0, descr, 0, 0)
        dgfd.aggiungiLinea(x2, y1, x2, y2, collin, 0.0, descr, 0, 0)
        dgfd.aggiungiLinea(x2, y2, x1, y2, collin, 0.0, descr, 0, 0)
        dgfd.aggiungiLinea(x1, y2, x1, y1, collin, 0.0, descr, 0, 0)

    End Sub

#End Region

End Module
