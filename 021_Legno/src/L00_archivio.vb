' Lets the user browse wood material data files and pick one strength class to load into the
' shared material l32_mat. On Load, l53_leggielencofile lists the le_mat_*.dbs files, and each
' file's norm header records are read into parallel arrays indexed by file. Selecting a file runs
' l53_pannellomateriali, which reads that file's classes into l52_datimat and l52_tiplegno, then
' has l53_pannellodatimateriale fill the table. The flag l31_disattivaclick is set whenever code
' changes a list's SelectedIndex, so the change handlers ignore those events. carica_c copies the
' chosen class out and closes the form.
Imports System.IO
Imports p_gest
Imports Legno.VarBan
Public Class L00_archivio
    ''' <summary>
    ''' The arrays below are declared with these values as upper bounds, so they hold 51 file slots
    ''' and 31 class slots.
    ''' </summary>
    Const L51_NROFILEMAX As Integer = 50
    Const L51_NROCLASSIMAX As Integer = 30

    '1234567890123
    '1000  8.000  2.8000 0000 2.1900 0000 5750000 269700000 269700000 215760000  .001500000  .000350000

    Dim l52_fil_numero As Int32
    ''' <summary>
    ''' The arrays of this group are parallel: index i in each one refers to the file named in
    ''' l52_fil_nome(i).
    ''' </summary>
    Dim l52_fil_nome(L51_NROFILEMAX) As String
    Dim l52_fil_descriz_norma(L51_NROFILEMAX) As String
    Dim l52_fil_url_titolo_norma(L51_NROFILEMAX) As String
    Dim l52_fil_url_link_norma(L51_NROFILEMAX) As String
    Dim l52_fil_norma(L51_NROFILEMAX) As String
    Dim l52_fil_nrocla As Int32
    ''' <summary>
    ''' A value of -1 means no file is selected yet, and immagine_c_Click and carica_c_Click test
    ''' for it.
    ''' </summary>
    Dim l52_punfil As Int32 = -1
    Dim l52_puncla As Int32 = 0

    ''' <summary>
    ''' Class type names read from mat_tipolegno records, indexed like l52_datimat.
    ''' </summary>
    Dim l52_tiplegno(L51_NROCLASSIMAX) As String
    Dim l52_datimat(L51_NROCLASSIMAX) As L20_mat

    Private Sub L00_archivio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Int32
        ' Every class slot gets an object before any file is read, so that l53_leggidatimateriale
        ' can set fields on any index it finds.
        For i = 0 To L51_NROCLASSIMAX
            l52_datimat(i) = New L20_mat
        Next
        l53_leggielencofile()
        If l52_fil_numero = 0 Then
            MsgBox("Non sono presenti file dati.", MsgBoxStyle.Information, "ARCHIVIO MATERIALI LEGNO")
            Return
        End If
        '...LEGGO IL file

        LB_nomiFile_c.Items.Clear()
        For i = 0 To l52_fil_numero - 1
            LB_nomiFile_c.Items.Add(l52_fil_nome(i))
            Dim ritorno As Int32
            ' Each call looks up the record with the given key in the file and fills the matching
            ' array slot; a ritorno of 0 ends Load at once, so later files get no header data and
            ' no class table is shown.
            VarieBanali.recordSeccoDaFile(gest.Gestionale.ge2_dir.dirCus + "\legno\" + l52_fil_nome(i), l52_fil_descriz_norma(i), "mat_descriz_norma", False, ritorno)
            If ritorno = 0 Then Return
            VarieBanali.recordSeccoDaFile(gest.Gestionale.ge2_dir.dirCus + "\legno\" + l52_fil_nome(i), l52_fil_url_titolo_norma(i), "mat_url_titolo_norma", False, ritorno)
            If ritorno = 0 Then Return
            VarieBanali.recordSeccoDaFile(gest.Gestionale.ge2_dir.dirCus + "\legno\" + l52_fil_nome(i), l52_fil_url_link_norma(i), "mat_url_link_norma", False, ritorno)
            If ritorno = 0 Then Return
            VarieBanali.recordSeccoDaFile(gest.Gestionale.ge2_dir.dirCus + "\legno\" + l52_fil_nome(i), l52_fil_norma(i), "mat_norma", False, ritorno)
            If ritorno = 0 Then Return

            ' An empty title becomes "non_presente", the same marker that urlnorma_c_LinkClicked
            ' and carica_c_Click treat as absent.
            If l52_fil_url_titolo_norma(i) = "" Then l52_fil_url_titolo_norma(i) = "non_presente"
        Next
        ' The first file is shown by default.
        l52_punfil = 0
        Dim rit As Int32
        ' l53_leggidatimateriale sets rit to 1 or 0, but Load does not check it afterward.
        l53_pannellomateriali(rit)

        Return
    End Sub

    Private Sub LB_nomiFile_c_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_nomiFile_c.SelectedIndexChanged
        ' The handler exits here while code is setting SelectedIndex itself, which keeps
        ' l53_pannellomateriali from re-entering.
        If l31_disattivaclick = 1 Then Return
        l52_punfil = LB_nomiFile_c.SelectedIndex
        ' VB passes the literal through a temporary, so the ByRef result is thrown away.
        l53_pannellomateriali(0)
        Return
    End Sub

    Private Sub LB_datimateriale_c_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_datimateriale_c.SelectedIndexChanged
        If l31_disattivaclick = 1 Then Return
        l52_puncla = LB_datimateriale_c.SelectedIndex
        descrizClasse_c.Text = l52_datimat(l52_puncla).descrizione
        tipoLegnClasse_c.Text = l52_tiplegno(l52_puncla)
        Return
    End Sub

    Private Sub urlnorma_c_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles urlnorma_c.LinkClicked
        Dim url As String
        ' Tag holds the link, and the Text holds the title.
        url = Trim(urlnorma_c.Tag)
        If url = "" Or url = "non_presente" Then Return
        Call System.Diagnostics.Process.Start(url)
        Return
    End Sub

    Private Sub immagine_c_Click(sender As Object, e As EventArgs) Handles immagine_c.Click
        If l52_punfil < 0 Then Return
        Dim tit As String = l52_fil_norma(l52_punfil) + " - " + l52_fil_descriz_norma(l52_punfil)
        ' The picture file has the data file's base name (as nomebase_ gives it) with a .jpg
        ' extension; without it, a .pdf with that name is tried.
        Dim var_immagine As String = gest.Gestionale.ge2_dir.dirCus + "\legno\" + VarieBanali.nomebase_(l52_fil_nome(l52_punfil), 0) + ".jpg"
        If Dir(var_immagine) <> "" Then
            VM1_vis_immagini_cond.VM2_carica_da_file(var_immagine, tit, -1, -1)
        Else
            var_immagine = gest.Gestionale.ge2_dir.dirCus + "\legno\" + VarieBanali.nomebase_(l52_fil_nome(l52_punfil), 0) + ".pdf"
            If Dir(var_immagine) <> "" Then
                ' Explorer opens the PDF with its associated program; the returned value is not
                ' used.
                Dim risultatoShell As Int32 = Shell("EXPLORER.EXE """ + var_immagine + """", AppWinStyle.Hide)

            End If
        End If
    End Sub

    Private Sub annulla_c_Click(sender As Object, e As EventArgs) Handles annulla_c.Click
        Me.Close()
        Return
    End Sub

    Private Sub carica_c_Click(sender As Object, e As EventArgs) Handles carica_c.Click
        '....aggiorno (se esiste) il materiale corrente
        If l52_puncla < 0 Or l52_punfil < 0 Then
            MsgBox("Classe non valida.", MsgBoxStyle.Information, gest.Gestionale.ge2_TITOLOPROG)
        Else
            ' The class is copied first, then its description and norm fields are overwritten. An
            ' empty or "non_presente" description is replaced by the file's norm description.
            l21_copia_mat(l52_datimat(l52_puncla), l32_mat)
            If l52_datimat(l52_puncla).descrizione = "" Or l52_datimat(l52_puncla).descrizione = "non_presente" Then l32_mat.descrizione = l52_fil_descriz_norma(l52_punfil)
            ' Only "massiccio" (0) and "lamellare_incollato" (1) are mapped; any other type leaves
            ' l31_mat_tipo_legno unchanged.
            If l52_tiplegno(l52_puncla) = "massiccio" Then
                l31_mat_tipo_legno = 0
            ElseIf l52_tiplegno(l52_puncla) = "lamellare_incollato" Then
                l31_mat_tipo_legno = 1
            End If
            l32_mat.norma = l52_fil_norma(l52_punfil)
        End If

        Me.Close()
        Return
    End Sub
    Sub l53_pannellomateriali(ByRef ritorno As Int32)
        '...carica le caratteristiche di un materiale scelto, varie descrizioni.
        l53_leggidatimateriale(ritorno)
        If ritorno = 0 Then
            Me.Close()
        End If
        ' Setting SelectedIndex below raises SelectedIndexChanged, which the flag suppresses.
        l31_disattivaclick = 1
        LB_nomiFile_c.SelectedIndex = l52_punfil
        descrizNorma_c.Text = l52_fil_descriz_norma(l52_punfil)

        urlnorma_c.Text = l52_fil_url_titolo_norma(l52_punfil)
        urlnorma_c.Tag = l52_fil_url_link_norma(l52_punfil)
        norma_c.Text = l52_fil_norma(l52_punfil)
        l31_disattivaclick = 0
        l53_pannellodatimateriale()
        Return
    End Sub


    Sub l53_pannellodatimateriale()
        '...carica la tabella con i nomi dei materiali, varie descrizioni.
        l31_disattivaclick = 1
        Dim rg As String
        ' The header columns follow the same order as the fields added to each row below.
        titolo_dati_materiali_c.Text = "  |classe    | fmk  | ft0k |ft90k | fc0k |fc90k | fvk  |  E0m  | E005  | E90m  |  Gm   |  Rok |  Rom |"
        LB_datimateriale_c.Items.Clear()
        ' Only the first l52_fil_nrocla slots are shown. l52_datimat is not cleared between files,
        ' so slots past that count can still hold another file's values.
        For i1 As Int32 = 0 To l52_fil_nrocla - 1
            rg = frm.formatta.formatta2_(i1 + 1, "(FD_02)(NP_1)(SC_|)", 1)
            rg = rg + frm.formatta.testoformattato_(l52_datimat(i1).classe, 10, 0, 1, "") + "|"
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).fmk, "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).ft0k, "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).ft90k, "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).fc0k, "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).fc90k, "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).fvk, "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).E0m, "(FD_07)(DV_00)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).E005, "(FD_07)(DV_00)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).E90m, "(FD_07)(DV_00)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).Gm, "(FD_07)(DV_00)(SC_|)(ZR_0)", 1)
            ' Rok and Rom are scaled by 1,000,000 for display, so a Rom of .000350000 shows as
            ' 350.
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).Rok * 1000000, "(FD_06)(DV_01)(SC_|)(ZR_0)", 1)
            rg = rg + frm.formatta.formatta2_(l52_datimat(i1).Rom * 1000000, "(FD_06)(DV_01)(SC_|)(ZR_0)", 1)
            LB_datimateriale_c.Items.Add(rg)
        Next
        ' An out-of-range class index falls back to 0, or to -1 when the list is empty.
        If l52_puncla > LB_datimateriale_c.Items.Count - 1 Then l52_puncla = Math.Min(0, LB_datimateriale_c.Items.Count - 1)
        If LB_datimateriale_c.Items.Count = 0 Then
            l31_disattivaclick = 0
            Return
        End If
        LB_datimateriale_c.SelectedIndex = l52_puncla
        descrizClasse_c.Text = l52_datimat(l52_puncla).descrizione
        tipoLegnClasse_c.Text = l52_tiplegno(l52_puncla)

        l31_disattivaclick = 0
        Return
    End Sub

    Sub l53_leggidatimateriale(ByRef ritorno As Int32)
        '...legge i dati materiali da file, varie descrizioni.
        Dim tipodato As String = "", risultato As String = ""
        Dim punt(2) As Int32
        ' The file read is the one at l52_punfil, so a caller must set l52_punfil before calling
        ' this.
        Dim percorso As String = gest.Gestionale.ge2_dir.dirCus + "\legno\" + l52_fil_nome(l52_punfil)
        Dim stringa As String = "" : Dim statocicfile As Int32
        Dim mat_tiplegno(30) As String

        ' ritorno stays 1 unless reading or converting throws.
        ritorno = 1
        Try
            Using rd As New System.IO.StreamReader(percorso)
                ' Each line is tried against the keys in order, and the first key that matches
                ' handles it. punt(0) is the class index taken from the record and selects the
                ' slot to fill.
                Do While stringa IsNot Nothing
                    stringa = rd.ReadLine
                    ' The mat_nroclassi record sets how many classes l53_pannellodatimateriale
                    ' will show.
                    If VarieBanali.recordfiledatAssegna_(stringa, l52_fil_nrocla, "mat_nroclassi") = 1 Then Continue Do

                    If VarieBanali.recordfiledati(stringa, "mat_classe", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).classe = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_descrizione", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).descrizione = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_tipolegno", risultato, punt) = 1 Then
                        l52_tiplegno(punt(0)) = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_fmk", risultato, punt) = 1 Then
                        ' The result string is converted implicitly to the field's type, so a
                        ' value that cannot convert throws and goes to the Catch below.
                        l52_datimat(punt(0)).fmk = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_ft0k", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).ft0k = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_ft90k", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).ft90k = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_fc0k", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).fc0k = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_fc90k", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).fc90k = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_fvk", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).fvk = risultato
                        ' 6250000 269700000 269700000 215760000 .0015000 .00035000
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_E0m", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).E0m = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_E005", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).E005 = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_E90m", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).E90m = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_E005", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).E005 = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_Gm", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).Gm = risultato
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_Rok", risultato, punt) = 1 Then
                        l52_datimat(punt(0)).Rok = Val(risultato)
                    ElseIf VarieBanali.recordfiledati(stringa, "mat_Rom", risultato, punt) = 1 Then
                        ' Val always reads a dot as the decimal point, while the other implicit
                        ' string conversions above follow the current culture.
                        l52_datimat(punt(0)).Rom = Val(risultato)
                    End If
                Loop
            End Using
        Catch aa As Exception
            ' The full path and the exception message are shown, and ritorno = 0 tells
            ' l53_pannellomateriali to close the form.
            MsgBox("Errore in lettura del file " + percorso + vbCr + "Messaggio: " + aa.Message, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Return
        End Try
        Return
    End Sub

    Sub l53_leggielencofile()
        'Legge il nome dei files di definizione caratteristiche  materiali.
        l52_fil_numero = 0
        ' Only the top level of the legno folder is searched, not its subfolders.
        For Each str As String In My.Computer.FileSystem.GetFiles(gest.Gestionale.ge2_dir.dirCus + "\legno", FileIO.SearchOption.SearchTopLevelOnly, "le_mat_*.dbs")
            If str.Length > 6 Then
                ' Only names that end exactly in ".dbs" are kept, whatever else the pattern
                ' returns.
                If Strings.Right(str, 4) <> ".dbs" Then Continue For
                ' incrIndice_ raises the count within L51_NROFILEMAX. When it returns 0, the scan
                ' stops and keeps the files already found.
                If VarieBanali.incrIndice_(l52_fil_numero, L51_NROFILEMAX, "numero file materiali", 1, 0) = 0 Then Return
                ' The count has already been raised, so the name goes into slot count - 1, without
                ' its path.
                l52_fil_nome(l52_fil_numero - 1) = VarieBanali.nomefilesenzapath_(str)
            End If
        Next
        Return
    End Sub

End Class
