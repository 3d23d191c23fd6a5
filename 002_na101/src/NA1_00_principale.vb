''' <summary>
''' Pannello principale del nodo trave su trave con fazzoletti: dati del nodo, sollecitazioni
''' (locali o dal modello 3D), controlli geometrici e disegno; lancia verifiche, relazione e vista 3D.
''' </summary>
Public Class NA1_00_principale

    ''' <summary>
    ''' Startup runs in a fixed order. The command line is parsed, then general settings and default
    ''' folders are defined, then the code is checked. After that come data defaults, panel lists,
    ''' the optional 3D model, filling the panel and the first refresh.
    ''' </summary>
    Private Sub NA1_00_principale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim res As Integer

        ' DatiCnd is the raw command line. It goes to parameter parsing, folder definition and the
        ' code check.
        DatiCnd = Command()
        Call parametricompilazione(parprote, pardebug, DatiCnd)

        ' A zero result ends the whole process through End, not just this form.
        If ge3_DefinisciGenerali("NODO TRAVE SU TRAVE", "NA1", "15") = 0 Then End
        ge3_DefinisciCartelleDefault(DatiCnd, res)
        If res = 0 Then End

        ' Il programma parte solo lanciato dal menu dei nodi in acciaio, con il suo codice.
        If parprote = 0 Then
            If idt_controllo_(15, 101, DatiCnd) = 0 Then
                MsgBox("PASSWORD NON TROVATA", vbCritical, ge2_TITOLOPROG)
                End
            End If
        End If

        Me.Text = ge3_intestazioneprogramma_(ge2_dir.dirlav, "", False)
        ' Defaults and lists must exist before NA1_50_pnn2_dati_in_pannello, because profile
        ' selection there looks names up in the combo items.
        Call NA1_50_gen_inizializza()
        Call NA1_50_pnn2_riempi_elenchi()

        '-------------------------------------------------- modello 3D della cartella di lavoro
        If System.IO.File.Exists(ge2_dir.dirlav & "\struttur.str") Then
            ' Setting NA1_34_inp3d to 1 enables the node list, the case list and the import button
            ' in the panel.
            NA1_34_inp3d = 1
            Call NA1_50_sol_leggi_modello_3d(res)
            ' Default cases are applied only when the model read returns 1.
            If res = 1 Then Call NA1_50_sol_casi_default(0)
        End If

        Call NA1_50_pnn2_dati_in_pannello()
        ' This repeats the reset done inside NA1_50_pnn2_dati_in_pannello, so change events fire
        ' from here on.
        NA1_34_disattivaclick = 0
        Call NA1_50_pnn2_aggiorna()

    End Sub

#Region "Pannello"

    ''' <summary>
    ''' Elenchi fissi delle caselle: profili, acciai, classi delle viti, bulloni, opzioni.
    ''' </summary>
    Public Sub NA1_50_pnn2_riempi_elenchi()
        ' The list order matters. Selected indices are stored directly as MA4_acc_tipo(0),
        ' MA4_viti_classe_tipo(0), NA1_32_bul_dati.tipo and the option codes, so each list must
        ' follow the order of its source table.
        Dim i As Integer

        trave_c.Items.Clear()
        arcareccio_c.Items.Clear()
        For i = 0 To NA1_31_profili_numero - 1
            trave_c.Items.Add(NA1_31_profili_nome(i))
            arcareccio_c.Items.Add(NA1_31_profili_nome(i))
        Next i
        acciaio_c.Items.Clear()
        For i = 0 To MA3_acc_nro - 1
            acciaio_c.Items.Add(MA4_acc_nome_(i))
        Next i
        viti_c.Items.Clear()
        For i = 0 To MA3_viti_nrocla - 1
            viti_c.Items.Add(MA4_viti_nome_(i))
        Next i
        bul_tipo_c.Items.Clear()
        ' The loop stops at BU5_numerotipi - 2, so the last bolt type is not offered. A stored
        ' type beyond the list is handled in NA1_50_pnn2_dati_in_pannello.
        For i = 0 To BU5_numerotipi - 2
            bul_tipo_c.Items.Add(NA1_32_bul_dati.nome_(i))
        Next i
        nerv_num_c.Items.Clear()
        ' The item position is the stored code: 0, 1 or 2 stiffeners.
        nerv_num_c.Items.AddRange(New Object() {"0", "1 (in mezzeria)", "2 (sotto i fazzoletti)"})
        sald_tipover_c.Items.Clear()
        sald_tipover_c.Items.AddRange(New Object() {"effettiva", "ribaltata"})
        sol_deltaX_tipo_c.Items.Clear()
        sol_deltaX_tipo_c.Items.AddRange(New Object() {"nessuno", "meta' altezza trave", "distanza assegnata"})

    End Sub

    Public Sub NA1_50_pnn2_dati_in_pannello()
        Dim i As Integer

        ' While the flag is 1, pannello_cambiato returns at once. Without it, each field set below
        ' would trigger NA1_50_pnn2_aggiorna, which would read the half-filled panel back into the
        ' data.
        NA1_34_disattivaclick = 1
        ' IndexOf returns -1 for a name that is not in the list, which leaves the combo with no
        ' selection.
        trave_c.SelectedIndex = trave_c.Items.IndexOf(NA1_32_trv.Nome)
        arcareccio_c.SelectedIndex = arcareccio_c.Items.IndexOf(NA1_32_arc.Nome)
        acciaio_c.SelectedIndex = MA4_acc_tipo(0)
        viti_c.SelectedIndex = MA4_viti_classe_tipo(0)
        ' The bounds check skips the selection when the stored type is not among the offered
        ' items.
        If NA1_32_bul_dati.tipo < bul_tipo_c.Items.Count Then bul_tipo_c.SelectedIndex = NA1_32_bul_dati.tipo
        pia_larg_c.Text = NA1_50_pnn2_testo_(NA1_31_pia_larg)
        pia_alt_c.Text = NA1_50_pnn2_testo_(NA1_31_pia_alt)
        pia_spe_c.Text = NA1_50_pnn2_testo_(NA1_31_pia_spe)
        bul_e1_c.Text = NA1_50_pnn2_testo_(NA1_31_bul_e1)
        bul_e2_c.Text = NA1_50_pnn2_testo_(NA1_31_bul_e2)
        bul_forauto_c.Checked = (NA1_31_bul_forauto = 1)
        ' The box shows the result of NA1_50_bul_foro_(-1), not the stored NA1_31_bul_foro, and is
        ' editable only when automatic hole sizing is off.
        bul_foro_c.Text = NA1_50_pnn2_testo_(NA1_50_bul_foro_(-1))
        bul_foro_c.Enabled = Not bul_forauto_c.Checked
        faz_lung_c.Text = NA1_50_pnn2_testo_(NA1_31_faz_lung)
        faz_alt_c.Text = NA1_50_pnn2_testo_(NA1_31_faz_alt)
        faz_spe_c.Text = NA1_50_pnn2_testo_(NA1_31_faz_spe)
        faz_rientr_c.Text = NA1_50_pnn2_testo_(NA1_31_faz_rientr)
        faz_incl_c.Text = NA1_50_pnn2_testo_(NA1_31_faz_incl)
        sald_lato1_c.Text = NA1_50_pnn2_testo_(NA1_31_sald_lato1)
        ' Any nonzero stored value shows as the second option, "ribaltata".
        sald_tipover_c.SelectedIndex = If(NA1_31_sald_tipover = 0, 0, 1)
        ' The value is clamped to 0..2, so a stored 5 shows as option 2 and a stored -1 as option
        ' 0.
        nerv_num_c.SelectedIndex = Math.Max(0, Math.Min(2, NA1_31_nerv_num))
        nerv_spe_c.Text = NA1_50_pnn2_testo_(NA1_31_nerv_spe)
        sald_lato2_c.Text = NA1_50_pnn2_testo_(NA1_31_sald_lato2)
        flan_forze_contatto_c.Checked = (NA1_31_flan_forze_contatto = 1)
        flan_fine_trave_c.Checked = (NA1_31_flan_fine_trave = 1)
        sol_deltaX_tipo_c.SelectedIndex = Math.Max(0, Math.Min(2, NA1_31_sol_deltaX_tipo))
        sol_deltaX_c.Text = NA1_50_pnn2_testo_(NA1_31_sol_deltaX_ass_valore)
        '---------------------------------------------------- provenienza dal 3D
        nodi3d_c.Text = ""
        For i = 0 To NA1_32_sol(0).nronod_3d - 1
            ' The node numbers are joined with spaces. NA1_50_pnn2_pannello_in_dati splits on
            ' spaces, commas and semicolons, so the text round-trips.
            nodi3d_c.Text = nodi3d_c.Text & NA1_32_sol(0).nomnod_3d(i) & " "
        Next i
        nodi3d_c.Text = Trim(nodi3d_c.Text)
        casi3d_c.Items.Clear()
        For i = 0 To NA1_32_casi3d.nrocas_cas - 1
            ' Each case appears checked when its flag in set 0 equals 1.
            casi3d_c.Items.Add(NA1_32_casi3d.nomcas_cas(i) & " - " & NA1_32_casi3d.descas_cas(i), NA1_32_sol(0).cas_attivo_3d(i) = 1)
        Next i
        nodi3d_c.Enabled = (NA1_34_inp3d = 1)
        casi3d_c.Enabled = (NA1_34_inp3d = 1)
        sol_da3d_c.Enabled = (NA1_34_inp3d = 1)
        Call NA1_50_pnn2_sollecitazioni_in_pannello()
        NA1_34_disattivaclick = 0

    End Sub

    ''' <summary>
    ''' Riporta i valori del pannello nei dati del nodo; i profili sono riletti dall'archivio.
    ''' </summary>
    Public Sub NA1_50_pnn2_pannello_in_dati()
        Dim ritorno As Integer
        Dim i As Integer

        ' A profile is reread from the archive only when the selected name differs from the
        ' current one, so ordinary refreshes do not touch the file. The returned ritorno is not
        ' checked.
        If trave_c.SelectedIndex >= 0 AndAlso CStr(trave_c.SelectedItem) <> NA1_32_trv.Nome Then Call NA1_50_pro_leggi(CStr(trave_c.SelectedItem), NA1_32_trv, ritorno)
        If arcareccio_c.SelectedIndex >= 0 AndAlso CStr(arcareccio_c.SelectedItem) <> NA1_32_arc.Nome Then Call NA1_50_pro_leggi(CStr(arcareccio_c.SelectedItem), NA1_32_arc, ritorno)
        If acciaio_c.SelectedIndex >= 0 Then MA4_acc_tipo(0) = acciaio_c.SelectedIndex
        If viti_c.SelectedIndex >= 0 Then MA4_viti_classe_tipo(0) = viti_c.SelectedIndex
        If bul_tipo_c.SelectedIndex >= 0 Then NA1_32_bul_dati.tipo = bul_tipo_c.SelectedIndex
        ' Val reads the leading number and ignores the rest, and it always uses '.' as the decimal
        ' separator. So "12abc" gives 12, "12,5" gives 12 and an empty box gives 0.
        NA1_31_pia_larg = Val(pia_larg_c.Text)
        NA1_31_pia_alt = Val(pia_alt_c.Text)
        NA1_31_pia_spe = Val(pia_spe_c.Text)
        NA1_31_bul_e1 = Val(bul_e1_c.Text)
        NA1_31_bul_e2 = Val(bul_e2_c.Text)
        NA1_31_bul_forauto = VarBan.VarieBanali.InteroDaBooleano_(bul_forauto_c.Checked)
        NA1_31_bul_foro = Val(bul_foro_c.Text)
        NA1_31_faz_lung = Val(faz_lung_c.Text)
        NA1_31_faz_alt = Val(faz_alt_c.Text)
        NA1_31_faz_spe = Val(faz_spe_c.Text)
        NA1_31_faz_rientr = Val(faz_rientr_c.Text)
        NA1_31_faz_incl = Val(faz_incl_c.Text)
        NA1_31_sald_lato1 = Val(sald_lato1_c.Text)
        ' Math.Max turns the "no selection" index -1 into code 0.
        NA1_31_sald_tipover = Math.Max(0, sald_tipover_c.SelectedIndex)
        NA1_31_nerv_num = Math.Max(0, nerv_num_c.SelectedIndex)
        NA1_31_nerv_spe = Val(nerv_spe_c.Text)
        NA1_31_sald_lato2 = Val(sald_lato2_c.Text)
        NA1_31_flan_forze_contatto = VarBan.VarieBanali.InteroDaBooleano_(flan_forze_contatto_c.Checked)
        NA1_31_flan_fine_trave = VarBan.VarieBanali.InteroDaBooleano_(flan_fine_trave_c.Checked)
        NA1_31_sol_deltaX_tipo = Math.Max(0, sol_deltaX_tipo_c.SelectedIndex)
        NA1_31_sol_deltaX_ass_valore = Val(sol_deltaX_c.Text)
        '---------------------------------------------------- provenienza dal 3D
        NA1_32_sol(0).nronod_3d = 0
        For Each nome As String In nodi3d_c.Text.Split(New Char() {" "c, ","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            ' The check runs before storing, so at most NA1_30_MAXNOD_3D + 1 nodes are written, at
            ' indices 0 through NA1_30_MAXNOD_3D.
            If NA1_32_sol(0).nronod_3d > NA1_30_MAXNOD_3D Then Exit For
            ' A token that is not a number becomes node 0, because Val returns 0 for it.
            NA1_32_sol(0).nomnod_3d(NA1_32_sol(0).nronod_3d) = CInt(Val(nome))
            NA1_32_sol(0).nronod_3d += 1
        Next
        ' Item i is taken as case i, which relies on the list having been filled in case order by
        ' NA1_50_pnn2_dati_in_pannello.
        For i = 0 To casi3d_c.Items.Count - 1
            NA1_32_sol(0).cas_attivo_3d(i) = VarBan.VarieBanali.InteroDaBooleano_(casi3d_c.GetItemChecked(i))
        Next i
        NA1_34_rel_rtf = VarBan.VarieBanali.InteroDaBooleano_(CK_relazione_rtf_c.Checked)

    End Sub

    Public Sub NA1_50_pnn2_sollecitazioni_in_pannello()
        Dim i As Integer

        ' The box is rebuilt from scratch with one formatted line per sestet of set 0.
        sol_testo_c.Text = ""
        For i = 0 To NA1_32_sol(0).Numero - 1
            sol_testo_c.AppendText(NA1_50_sol_riga_(0, i) & vbCrLf)
        Next i

    End Sub

    ''' <summary>
    ''' Dati dal pannello, materiali, controlli geometrici e disegno.
    ''' </summary>
    Public Sub NA1_50_pnn2_aggiorna()

        ' Panel values are copied into the data first, so materials, messages, geometric checks
        ' and the drawing all use what is currently typed.
        Call NA1_50_pnn2_pannello_in_dati()
        bul_foro_c.Enabled = Not bul_forauto_c.Checked
        Call NA1_50_infomat()
        Call NA1_50_ver_msg_imposta()
        Call NA1_50_pnn2_controlli_geomet_solo_per_pannello()
        ' The geometry-check text is shown only while its checkbox is ticked.
        TB_contr_geometria_c.Visible = CB_contr_geometria_c.Checked
        Call NA1_50_pnn2_disegno(pb_disegno_c)

    End Sub

    Private Function NA1_50_pnn2_testo_(ByVal valore As Double) As String

        ' Str always uses '.' and puts a leading space before non-negative numbers, which Trim
        ' removes. For example, 12.5 becomes " 12.5" and then "12.5", a form that Val reads back.
        Return Trim(Str(valore))

    End Function

    Private Sub pannello_cambiato(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
            trave_c.SelectedIndexChanged, arcareccio_c.SelectedIndexChanged, acciaio_c.SelectedIndexChanged, viti_c.SelectedIndexChanged, _
            bul_tipo_c.SelectedIndexChanged, pia_larg_c.TextChanged, pia_alt_c.TextChanged, pia_spe_c.TextChanged, bul_e1_c.TextChanged, _
            bul_e2_c.TextChanged, bul_forauto_c.CheckedChanged, bul_foro_c.TextChanged, faz_lung_c.TextChanged, faz_alt_c.TextChanged, _
            faz_spe_c.TextChanged, faz_rientr_c.TextChanged, faz_incl_c.TextChanged, sald_lato1_c.TextChanged, sald_tipover_c.SelectedIndexChanged, _
            nerv_num_c.SelectedIndexChanged, nerv_spe_c.TextChanged, sald_lato2_c.TextChanged, flan_forze_contatto_c.CheckedChanged, _
            flan_fine_trave_c.CheckedChanged, CB_contr_geometria_c.CheckedChanged

        ' Events raised while the panel is being filled programmatically are ignored.
        If NA1_34_disattivaclick = 1 Then Exit Sub
        Call NA1_50_pnn2_aggiorna()

    End Sub

#End Region

#Region "Sollecitazioni"

    Private Sub sol_modifica_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sol_modifica_c.Click
        Dim dlg As New NA1_00_datitesto
        Dim riga As String
        Dim i As Integer

        dlg.aiuto_c.Text = "Un sestetto per riga: N Ty Tz Mt My Mz [descrizione]"
        For i = 0 To NA1_32_sol(0).Numero - 1
            ' The dialog is prefilled only when the current sestets are local. Imported ones are
            ' not shown, so confirming replaces them.
            If NA1_32_sol(0).locale = 1 Then dlg.testo_c.AppendText(NA1_50_sol_riga_(0, i) & vbCrLf)
        Next i
        dlg.ShowDialog(Me)
        ' Cancelling leaves the current list as it is.
        If dlg.premutoOK <> 1 Then Exit Sub

        ' The list is emptied and marked local before parsing. An OK with some invalid rows still
        ' replaces the whole list with the valid ones.
        Call NA1_50_sol_annulla(0)
        NA1_32_sol(0).locale = 1
        ' The loop ends only once testo_c is empty, so each stringariga_ call must remove a line
        ' from it.
        Do While dlg.testo_c.Text <> ""
            riga = dlg.stringariga_()
            If riga <> "" Then
                ' An invalid row is reported and skipped, and the following rows are still added.
                If NA1_50_sol_aggiungi_da_riga_(0, riga) = 0 Then
                    MsgBox("Riga non valida: " & riga, MsgBoxStyle.Exclamation, ge2_TITOLOPROG)
                End If
            End If
        Loop
        Call NA1_50_pnn2_sollecitazioni_in_pannello()

    End Sub

    Private Sub sol_da3d_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sol_da3d_c.Click
        Dim ritorno As Integer

        ' Reading the panel first makes the import use the node numbers and case checks currently
        ' typed.
        Call NA1_50_pnn2_pannello_in_dati()
        Call NA1_50_sol_da_3d(0, ritorno)
        ' A failed import leaves set 0 empty rather than partly filled.
        If ritorno = 0 Then Call NA1_50_sol_annulla(0)
        Call NA1_50_pnn2_sollecitazioni_in_pannello()
        informa_c.Text = "Sestetti importati dal 3D: " & NA1_32_sol(0).Numero

    End Sub

#End Region

#Region "Comandi"

    Private Sub apri_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles apri_c.Click
        Dim ritorno As Integer
        Dim dlg As New OpenFileDialog

        dlg.InitialDirectory = ge2_dir.dirlav
        dlg.Filter = "Nodo NA101 (*" & NA1_30_ESTENSIONE & ")|*" & NA1_30_ESTENSIONE
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' ritorno is not checked. NA1_50_fil_leggifile resets to defaults before reading, so the
        ' panel shows defaults plus whatever was read before a failure.
        Call NA1_50_fil_leggifile(dlg.FileName, ritorno)
        Call NA1_50_pnn2_dati_in_pannello()
        Call NA1_50_pnn2_aggiorna()
        ' The title uses NA1_31_nomenodo, which the read sets only on success.
        Me.Text = ge3_intestazioneprogramma_(ge2_dir.dirlav, VarBan.VarieBanali.nomefilesenzapath_(NA1_31_nomenodo), False)

    End Sub

    Private Sub salva_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles salva_c.Click
        Dim ritorno As Integer

        ' A node that was never saved has an empty name, so the command acts as "save as".
        If NA1_31_nomenodo = "" Then
            Call salvacome_c_Click(sender, e)
            Exit Sub
        End If
        Call NA1_50_pnn2_pannello_in_dati()
        ' The target is the name from the last load or save.
        Call NA1_50_fil_salvafile(NA1_31_nomenodo, ritorno)

    End Sub

    Private Sub salvacome_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles salvacome_c.Click
        Dim ritorno As Integer
        Dim dlg As New SaveFileDialog

        dlg.InitialDirectory = ge2_dir.dirlav
        dlg.Filter = "Nodo NA101 (*" & NA1_30_ESTENSIONE & ")|*" & NA1_30_ESTENSIONE
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Call NA1_50_pnn2_pannello_in_dati()
        Call NA1_50_fil_salvafile(dlg.FileName, ritorno)
        Me.Text = ge3_intestazioneprogramma_(ge2_dir.dirlav, VarBan.VarieBanali.nomefilesenzapath_(NA1_31_nomenodo), False)

    End Sub

    Private Sub verifiche_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles verifiche_c.Click
        Dim ritorno As Integer

        ' The panel is applied before the checks so that they use the current input.
        Call NA1_50_pnn2_aggiorna()
        NA1_00_verifiche.Show()
        NA1_00_verifiche.BringToFront()
        Call NA1_50_ver_principale(0, ritorno)

    End Sub

    Private Sub relazione_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles relazione_c.Click
        Dim ritorno As Integer

        Call NA1_50_pnn2_aggiorna()
        Call NA1_50_ver_principale(1, ritorno)
        ' The report is copied and opened only when the verification returns 1.
        If ritorno = 0 Then Exit Sub
        Call NA1_50_rel_salva_e_apri(ritorno)

    End Sub

    Private Sub vis3d_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vis3d_c.Click
        Dim ritorno As Integer

        Call NA1_50_pnn2_aggiorna()
        ' Any exception from the 3D viewer becomes a message, and the program continues.
        Try
            Call NA1_50_vis3d_riempidatabase(ritorno)
        Catch ex As Exception
            MsgBox("Visualizzatore 3D: " & ex.Message, MsgBoxStyle.Exclamation, ge2_TITOLOPROG)
        End Try

    End Sub

    Private Sub immagini_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles immagini_c.Click

        ' Index 3 makes NA1_00_immagini show pb03.
        NA1_31_form_imm_PBattivo = 3
        NA1_00_immagini.Show()
        NA1_00_immagini.BringToFront()

    End Sub

    ''' <summary>
    ''' End terminates the whole application immediately, without closing the other forms.
    ''' </summary>
    Private Sub chiudi_c_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chiudi_c.Click

        End

    End Sub

#End Region

End Class
