' Produces the calculation report for the node and, while doing so, posts each check's worst
' safety factor and pass/fail icon to the NA1_00_verifiche form. It reads results already held in
' shared module arrays and variables (NA1_32_sol, NA1_34_ver_*, NA1_31_*) and calls per-check
' helpers for derived values and verdict text, so those must hold the current calculation before
' it runs. Every check section follows the same order: clear the print-selection matrix, mark the
' rows holding extreme values, list rows per solicitation and point, track the smallest Fs, then
' update the form. Failing web and flange checks raise message flags, which are listed together
' just before the output is closed.
Option Strict Off
Option Explicit On

Partial Module NA1_02_Module1

    ''' <summary>
    ''' dadove selects the scope. With 1, the report also gets its title, units, materials, loads
    ''' and geometry. With 0, it starts at the geometric checks. ritorno is the status handed back:
    ''' it is set to 1 and becomes 0 only when opening the output fails, and in that case the method
    ''' returns before anything else runs.
    ''' </summary>
    Public Sub NA1_50_ver_scriviRis(ByVal dadove As Integer, ByRef ritorno As Integer)

        ' strs receives one text cell per geometric check. Both geometric helpers get the same
        ' strs and inizio, so the second one sees whatever the first leaves. Afterwards inizio
        ' bounds the cells that are printed, with index 0 printed on a row of its own.
        Dim strs(NA1_30_VER_MAXCONTROLLIGEOMETRICI) As String
        ' Marks which (solicitation, point) pairs must appear in a short report. The first index
        ' is the solicitation row. The second is the bolt, weld node, gusset node or cross-section
        ' node, and its upper bound of 5 covers the six gusset points (j = 0 to 5). The matrix is
        ' cleared and re-marked before every table.
        Dim MatrNStampa(NA1_30_MAXSOL, 5) As Integer
        Dim inizio As Integer
        Dim It As Integer
        Dim selezionato As Integer
        ' Running smallest safety factor of the current section. Each section resets it to 999999,
        ' so a section with no rows stays above both thresholds and is shown as verified with
        ' ">100". The flange section also uses it as scratch for effective lengths.
        Dim minimo As Double
        Dim i, j, ii As Integer
        ' Output pair of each max/min finder: the solicitation index and point index of the
        ' extreme value, handed straight to NA1_50_ver_aggiungi_stampa.
        Dim r_max, pr_max As Integer
        Dim inte1 As Integer
        ' fs_camp is the bolt row's safety factor. Fs_camp_prec keeps the web-compression Fs while
        ' the tension Fs is computed, so the form can show the smaller of the two.
        Dim fs_camp, Fs_camp_prec As Double
        ' Holds the bolt interaction coefficient returned through NA1_50_ver_bul_fs_combinata_,
        ' and in the later sections the row's safety factor.
        Dim pfato_camp As Double
        Dim camminimo As Double
        Dim spemin As Double
        ' Passed first to the output settings. Images and the sentences that refer to them are
        ' added only when it is 1.
        Dim relrtf As Integer
        Dim nomefratto As String
        Dim stringa As String
        Dim storia As String
        ' Output slot shared by several helpers: first the suffix placed after Fb,Rd and Bp,Rd,
        ' then the text appended after each verdict.
        Dim testo As String = ""

        ' Scope 0 forces relrtf to 1, so images are always embedded there. Any other scope uses
        ' the stored NA1_34_rel_rtf.
        ritorno = 1
        If dadove = 0 Then
            relrtf = 1
        Else
            relrtf = NA1_34_rel_rtf
        End If

        ' Settings go in before the output is opened, which is why relrtf is resolved first. The
        ' "default" and -1 arguments are positional.
        re1.RL5_impostazioni_iniziali(relrtf, 15, 8, "", "default", -1, -1, -1, -1, "default", -1, -1, -1, -1, "default", -1, -1, -1, "default", -1, -1)
        re1.RL5_apertura_file(ritorno)
        ' On failure the method also skips RL5_chiusura_file and every form update, leaving the
        ' verification form as it was.
        If ritorno = 0 Then
            Exit Sub
        End If

        ' Only scope 1 gets the main title; any other scope value, including 0, still prints every
        ' check section below.
        If dadove = 1 Then
            re1.RL5_ins_titolo1("RELAZIONE DI CALCOLO: Nodo trave su trave (NA101)", 2)
        End If
        ' -----------------------------------------------------
        '   parametri generali
        ' -----------------------------------------------------

        ' 1: commenti
        If NA1_ver_relazcommentata_(dadove) = 1 Then
            ' Descriptive prose throughout is gated on NA1_ver_relazcommentata_(dadove). Tables,
            ' form icons and form labels are written either way, so switching comments off
            ' shortens the report without changing any result.
            re1.RL5_ins_testo("Il nodo in esame collega una trave orizzontale ad un'altra trave, inclinata o no, posta al di sopra della prima in direzione perpendicolare ad essa. Il collegamento e' costituito da una piastra bullonata alla flangia superiore della trave principale e due fazzoletti saldati alla piastra e all'ala inferiore della trave secondaria.", 1)
            ' The stiffener sentence is added only when at least one stiffener is present
            ' (NA1_31_nerv_num not 0).
            If NA1_31_nerv_num <> 0 Then
                re1.RL5_ins_testo("La trave principale e' irrigidita da nervature.", 2)
            End If
            re1.RL5_ins_testo("Per le verifiche strutturali vengono applicate le seguenti normative: {txt=D.M. 14 Gennaio 2008 (Norme tecniche per le costruzioni)|corsivo=1|} e norma {txt=UNI EN 1993-1-8 (Progettazione delle strutture in acciaio - Progettazione dei collegamenti)|corsivo=1|}.", 2)
            re1.RL5_ins_titolo2("{|rtf=Convenzioni di segno|txt=CONVENZIONI DI SEGNO|}", 2)
            re1.RL5_ins_testo("Si definisce un sistema di riferimento locale posizionato sul piano di contatto tra piastra e flangia superiore della trave principale.", 1)

            If relrtf = 1 Then
                re1.RL5_ins_testo("Le immagini che seguono ne mostrano una vista 3D e una vista dall'alto in cui sono indicate le convenzioni di segno per le sollecitazioni.", 1)
                re1.RL5_ins_cambioparagrafo(1)

                ' Pictures 3 and 6 from NA1_00_immagini.pbox_ are inserted at sizes 100 and 70,
                ' with a blank table row between them.
                re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(3), 100, -1, 1, 0)
                re1.RL5_ins_tabella("   ", 0, 1)
                re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(6), 70, -1, -1, 1)

                re1.RL5_ins_cambioparagrafo(1)

            End If
        End If

        ' 2: unita' di misura
        If dadove = 1 Then

            ' unita' di misura
            re1.RL5_ins_titolo2("{|rtf=Unita' di misura|txt=UNITA' DI MISURA|}", 2)
            If NA1_ver_relazcommentata_(dadove) = 1 Then
                re1.RL5_ins_testo("Dove non indicato diversamente, le unita' di misura utilizzate sono le seguenti:", 2)
            End If
            ' Unit line shared by every value below: lengths in mm, forces in daN, moments in
            ' daNcm, stresses in daN/cm2.
            re1.RL5_ins_testo("lunghezze-mm; forze-daN; momenti-daNcm; tensioni-daN/cm{|txt=2|apice=1|}", 2)

            re1.RL5_ins_titolo2("{|rtf=Materiali|txt=MATERIALI|}", 2)
            ' Steel and bolt properties all come from MA1_modulo getters called with (-1, 0). The
            ' _min_ getters give the t < 40 mm line and the _mag_ getters give the t > 40 mm line.
            re1.RL5_ins_testo("{|txt=Acciaio|elenco=1|} strutturale: " + MA1_modulo.MA4_acc_nome_(-1, 0) + " ; E = " + CStr(NA1_30_YOUNG) + " daN/cm{|txt=2|apice=1|}", 1)
            re1.RL5_ins_testo("{|txt=t|tab=1|} < 40 mm:   f{|txt=yk|pedice=1|} = " + CStr(MA1_modulo.MA4_acc_fyk_min_(-1, 0)) + " daN/cm{|txt=2|apice=1|} ;  " + "f{|txt=tk|pedice=1|} = " + CStr(MA1_modulo.MA4_acc_ftk_min_(-1, 0)) + " daN/cm{|txt=2|apice=1|}", 1)
            re1.RL5_ins_testo("{|txt=t|tab=1|} > 40 mm:   f{|txt=yk|pedice=1|} = " + CStr(MA1_modulo.MA4_acc_fyk_mag_(-1, 0)) + " daN/cm{|txt=2|apice=1|} ;  " + "f{|txt=tk|pedice=1|} = " + CStr(MA1_modulo.MA4_acc_ftk_mag_(-1, 0)) + " daN/cm{|txt=2|apice=1|}", 1)
            re1.RL5_ins_testo("{|txt=Bulloni:|elenco=1|} " + "classe viti " + MA1_modulo.MA4_viti_nome_(-1, 0), 1)
            re1.RL5_ins_testo("{|txt=f|tab=1|}{|txt=yb|pedice=1|} = " + CStr(MA1_modulo.MA4_viti_fyb_(-1, 0)) + " daN/cm{|txt=2|apice=1|} ;  " + "f{|txt=tb|pedice=1|} = " + CStr(MA1_modulo.MA4_viti_ftb_(-1, 0)) + " daN/cm{|txt=2|apice=1|}", 2)

            ' 3: dati da 3D
            NA1_02_sollecitazioni.NA1_50_sol_database_copia(0, 1)
            ' 0 = da 3d; 1 = locali
            It = 1
            ' Node names and load cases exist only for imported data, so those tables appear only
            ' when locale is 0.
            If NA1_32_sol(It).locale = 0 Then

                re1.RL5_ins_titolo2("{|rtf=Nodi soggetti a verifica e casi di carico utilizzati|txt=NODI SOGGETTI A VERIFICA E CASI DI CARICO UTILIZZATI|}", 2)

                ' commento
                If NA1_ver_relazcommentata_(dadove) = 1 Then
                    re1.RL5_ins_testo("I dati importati dal modello 3D fanno riferimento ai seguenti nodi e casi di carico:", 2)
                End If
                ' tabella dei nodi
                nomefratto = "NOME NODI DA 3D: "
                ' Builds one line of names separated by "; ", with no separator after the last.
                ' For example, names A and B give "NOME NODI DA 3D: A; B". With nronod_3d equal to
                ' 0, only the prefix is printed.
                For i = 0 To NA1_32_sol(It).nronod_3d - 1
                    nomefratto = nomefratto & NA1_32_sol(It).nomnod_3d(i)
                    If i <> NA1_32_sol(It).nronod_3d - 1 Then nomefratto = nomefratto + "; "
                Next i
                re1.RL5_ins_testo(nomefratto, 2)
                ' tabella dei casi
                re1.RL5_ins_testo("CASI DI CARICO UTILIZZATI:", 2)
                re1.RL5_ins_tabella("Nome|        Descrizione           |N Ses|", 1, 0)
                ' The loop runs up to and including nrocas_cas. A case is listed only when
                ' cas_attivo_3d holds 1 for it.
                For i = 0 To NA1_32_casi3d.nrocas_cas
                    If NA1_32_sol(It).cas_attivo_3d(i) = 1 Then
                        nomefratto = frm.formatta.formatta2_(NA1_32_casi3d.nomcas_cas(i), "(FD_04)(NP_1)(SC_|)", 1.0#)
                        ' The description is cut or padded to 30 characters, the width of the
                        ' Descrizione header cell, so the pipe-separated columns line up.
                        nomefratto = nomefratto + VarBan.VarieBanali.StringaLungFissa_(NA1_32_casi3d.descas_cas(i), 30) + "|"
                        nomefratto = nomefratto + frm.formatta.formatta2_(NA1_32_casi3d.nroses_cas(i), "(FD_05)(NP_1)(SC_|)", 1.0#)
                        re1.RL5_ins_tabella(nomefratto, 1, 0)
                    End If
                Next i
                re1.RL5_ins_cambioparagrafo(1)

                ' commento
                If NA1_ver_relazcommentata_(dadove) = 1 Then
                    re1.RL5_ins_testo("L'ultima colonna della tabella soprastante (N ses) indica il numero di sestetti di sollecitazioni presenti per ciascun caso di carico indicato.", 2)
                End If
            End If

            ' sollecitazioni
            re1.RL5_ins_titolo2("{|rtf=Sollecitazioni agenti|txt=SOLLECITAZIONI AGENTI|}", 2)
            ' commento
            If NA1_ver_relazcommentata_(dadove) = 1 Then
                If NA1_ver_relazestesa_(dadove) = 0 Then
                    re1.RL5_ins_testo("La tabella seguente riporta i sestetti di sollecitazioni piu' significativi per le verifiche effettuate.", 2)
                Else
                    re1.RL5_ins_testo("La tabella seguente riporta tutti sestetti di sollecitazioni utilizzati nelle verifiche effettuate.", 2)
                End If
            End If

            ' tabella delle sollecitazioni
            If NA1_32_sol(It).locale = 0 Then
                ' Imported data get case and node columns before the six components. Local data
                ' get a description column after them instead, filled at the end of each row.
                re1.RL5_ins_tabella("sol |cas 3D| N3D |   N   |  Ty   |  Tz   |   Mt   |   My   |   Mz   |", 1, 0)
            Else
                re1.RL5_ins_tabella("sol |   N   |  Ty   |  Tz   |   Mt   |   My   |   Mz   | Descrizione", 1, 0)
            End If
            ' Reads the CK_relazione_estesa_c checkbox directly, whereas the check tables below
            ' decide on NA1_ver_relazestesa_(dadove). NA1_50_lascia_solo_min_max_ runs before the
            ' listing loop reads NA1_32_sol(It).
            If NA1_00_principale.CK_relazione_estesa_c.Checked = False Then
                NA1_50_lascia_solo_min_max_(It)
            End If
            For i = 0 To NA1_32_sol(It).Numero - 1
                ' Returns the row's leading cells (sol, and for imported data cas 3D and N3D),
                ' matching the header chosen above. The six components are then appended one cell
                ' each, forces with one format code and moments with another.
                stringa = NA1_50_ver_servizio_casinodi_(It, i)

                stringa = stringa + frm.formatta.formatta2_(NA1_32_sol(It).Nr(i), "(FD_07)(DV_01)(SC_|)", 1.0#)
                stringa = stringa + frm.formatta.formatta2_(NA1_32_sol(It).Ty(i), "(FD_07)(DV_01)(SC_|)", 1.0#)
                stringa = stringa + frm.formatta.formatta2_(NA1_32_sol(It).Tz(i), "(FD_07)(DV_01)(SC_|)", 1.0#)
                stringa = stringa + frm.formatta.formatta2_(NA1_32_sol(It).MomT(i), "(FD_08)(DV_01)(SC_|)", 1.0#)
                stringa = stringa + frm.formatta.formatta2_(NA1_32_sol(It).MomY(i), "(FD_08)(DV_01)(SC_|)", 1.0#)
                stringa = stringa + frm.formatta.formatta2_(NA1_32_sol(It).MomZ(i), "(FD_08)(DV_01)(SC_|)", 1.0#)
                ' Only local data carry a description; imported rows end after MomZ.
                If NA1_32_sol(It).locale = 1 Then stringa = stringa + NA1_32_sol(It).descr(i)
                re1.RL5_ins_tabella(stringa, 1, 0)
            Next i

            re1.RL5_ins_cambioparagrafo(1)

            ' -----------------------------------------------------
            '   profili e geometria
            ' -----------------------------------------------------
            re1.RL5_ins_titolo2("{|rtf=Profili e geometria del collegamento|txt=PROFILI E GEOMETRIA DEL COLLEGAMENTO|}", 2)

            ' Starts the tab layout for the four geometry lines; RL5_ins_impostatab_fine below
            ' must close it.
            re1.RL5_ins_impostatab_inizio(40, 20)

            stringa = "Profili:{|txt=" + NA1_32_trv.Nome + "|tab=1|}  (trave principale); "
            stringa = stringa + NA1_32_arc.Nome + "(trave secondaria)"
            re1.RL5_ins_testo(stringa, 1)

            stringa = "Spessori:{|txt=piastra = |tab=1|} " + CStr(NA1_31_pia_spe) + "mm"
            stringa = stringa + "; fazzoletti = " + CStr(NA1_31_faz_spe) + "mm"
            ' The stiffener thickness is added only when stiffeners exist, matching the sentence
            ' in the introduction.
            If NA1_31_nerv_num <> 0 Then
                stringa = stringa + "; nervature = " + CStr(NA1_31_nerv_spe) + "mm"
            End If
            re1.RL5_ins_testo(stringa, 1)

            re1.RL5_ins_testo("Diametro bulloni:{|txt=" + CStr(NA1_32_bul_dati.dianom_(-1)) + "|tab=1|}mm", 1)

            re1.RL5_ins_testo("Lato saldature:{|txt=" + CStr(NA1_31_sald_lato1) + "|tab=1|}mm", 2)

            re1.RL5_ins_impostatab_fine()

        End If


        ' -----------------------------------------------------
        '   controlli geometrici
        ' -----------------------------------------------------

        re1.RL5_ins_titolo2("CONTROLLI GEOMETRICI", 2)
        ' The geometric checks and everything after them are printed for every scope, not only for
        ' dadove 1.
        If NA1_ver_relazcommentata_(dadove) = 1 Then
            re1.RL5_ins_testo("Prima delle verifiche di resistenza dei vari elementi, si effettuano alcuni controlli di tipo geometrico sulla posizione dei bulloni {|txt=[N.T.C. 2008 - Tabella 4.2.XIII - Figura 4.2.3]|corsivo=1|}, sullo spessore delle saldature e sullo spessore delle nervature di irrigidimento.  La tabella che segue riporta il valore del parametro controllato e l'intervallo entro cui deve essere compreso.)", 1)
            If relrtf = 1 Then
                ' Refers to picture 5, which is inserted after the table when comments are on.
                re1.RL5_ins_testo("Per il significato delle sigle si veda l'immagine seguente.", 1)
            End If
            re1.RL5_ins_cambioparagrafo(1)
        End If

        ' Both helpers fill strs and advance inizio; the second call must come after the first
        ' because it continues from the inizio the first one leaves.
        NA1_50_ver_controlli_geometrici(inizio, strs)
        NA1_50_pnn2_controlli_geometrici(inizio, strs)
        ' strs(0) is printed as a row of two 40-character cells, ahead of the other entries.
        stringa = VarBan.VarieBanali.StringaLungFissa_(strs(0), 40) + VarBan.VarieBanali.StringaLungFissa_(strs(0), 40)
        re1.RL5_ins_tabella(stringa, 1, 0)
        stringa = ""
        ' Appends 40-character cells and emits a row whenever numerodispari_(i) returns 0, or at
        ' the last entry. That final test flushes a part-built row, so no entry is dropped. With
        ' inizio of 1 or less, nothing after strs(0) is printed.
        For i = 1 To inizio - 1
            stringa = stringa + VarBan.VarieBanali.StringaLungFissa_(strs(i), 40)
            If VarBan.VarieBanali.numerodispari_(i) = 0 Or i = inizio - 1 Then
                re1.RL5_ins_tabella(stringa, 1, 0)
                stringa = ""
            End If
        Next i

        If NA1_ver_relazcommentata_(dadove) = 1 Then

            re1.RL5_ins_cambioparagrafo(1)

            ' Picture 5 illustrates the geometric abbreviations and is inserted whenever comments
            ' are on.
            re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(5), 160, -1, 1, 1)

            re1.RL5_ins_cambioparagrafo(1)

            re1.RL5_ins_titolo2("{|rtf=Significato delle sigle|txt=SIGNIFICATO DELLE SIGLE|}", 2)
            re1.RL5_ins_testo("Le prime e le ultime colonne delle tabelle dei risultati sono comuni a tutte le verifiche e hanno il seguente significato:", 2)
            re1.RL5_ins_testo("sol{|txt==|tab=1|} numero progressivo del sestetto di sollecitazioni", 1)
            re1.RL5_ins_testo("cas 3D{|txt==|tab=1|} caso di carico e sestetto da 3D", 1)
            re1.RL5_ins_testo("N3D{|txt==|tab=1|} nome nodo dal 3D", 1)
            re1.RL5_ins_testo("Fs{|txt==|tab=1|} fattore di sicurezza", 1)
            re1.RL5_ins_testo("VE{|txt==|tab=1|} esito della verifica", 2)
            ' The note about shortened tables appears only in the non-extended report, where rows
            ' are filtered by MatrNStampa.
            If NA1_ver_relazestesa_(dadove) = 0 Then
                re1.RL5_ins_testo("Per brevita' le tabelle non riportano tutti i sestetti di sollecitazioni ma soltanto quelli che forniscono i massimi sforzi agenti o il fattore di sicurezza peggiore per ciascun tipo di verifica.", 1)

            End If

        End If

        ' -----------------------------------------------------
        '   bulloni
        ' -----------------------------------------------------

        ' commento
        re1.RL5_ins_cambioparagrafo(1)
        re1.RL5_ins_titolo2("BULLONI", 2)
        If NA1_ver_relazcommentata_(dadove) = 1 Then

            re1.RL5_ins_testo("Secondo quanto indicato nelle {|txt=[N.T.C. 2008 - (4.2.8.1.1)]|corsivo=1|},  i quattro bulloni presenti vengono verificati a taglio e trazione " + _
                              "e i piatti sono sottoposti a verifiche di rifollamento e punzonamento. " + _
                              " La tabella riportata di seguito riassume i risultati ottenuti in termini di azioni e resistenze e indica l'esito della verifica.", 2)

        End If

        ' tabella
        If NA1_32_sol(0).locale = 1 Then
            ' The header follows NA1_32_sol(0).locale, matching the leading cells
            ' NA1_50_ver_servizio_casinodi_(0, i) produces for each row.
            stringa = "sol |b|Fv,Ed |Fv,Rd| Fb,Rd |Ft,Ed |Ft,Rd| Bp,Rd  |inter.| Fs  |VE|"
        Else
            stringa = "sol |cas 3D| N3D |b|Fv,Ed |Fv,Rd| Fb,Rd |Ft,Ed |Ft,Rd| Bp,Rd  |inter.| Fs  |VE|"
        End If
        re1.RL5_ins_tabella(stringa, 1, 0)

        ' Selection for the bolt table: rows with the largest total shear, the largest tension and
        ' the smallest combined Fs are marked for printing even in a short report.
        NA1_50_ver_annulla_stampa(MatrNStampa)

        NA1_50_ver_bul_FvEd_tot_max(r_max, pr_max)
        NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
        NA1_50_ver_bul_FtEd_max(r_max, pr_max)
        NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
        NA1_50_ver_bul_fs_comb_min(r_max, pr_max)
        NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)

        ' Reset before the loop so any real Fs replaces it.
        minimo = 999999.0#
        For i = 0 To NA1_32_sol(0).Numero - 1


            ' Progress text is updated and repainted per solicitation, because the loop runs on
            ' the form's thread and the label would otherwise not redraw until the end.
            NA1_00_principale.informa_c.Text = "Bulloni : " + CStr(i + 1) + " / " + CStr(NA1_32_sol(0).Numero)
            NA1_00_principale.informa_c.Refresh()

            stringa = NA1_50_ver_servizio_casinodi_(0, i)
            ' Four bolts per solicitation, numbered 1 to 4 in the b column.
            For j = 0 To 3
                storia = stringa + CStr(j + 1) + "|"
                storia = storia + frm.formatta.formatta2_(NA1_34_ver_bul_FvEd_tot(i, j), "(FD_06)(DV_01)(SC_|)", 1.0#)
                ' Shear and tension resistances do not depend on i or j, so every row repeats the
                ' same value.
                storia = storia + frm.formatta.formatta2_(NA1_34_ver_bul_FvRd, "(FD_05)(DV_00)(SC_|)", 1.0#)
                ' The helper returns the resistance and sets testo to a suffix, which is written
                ' after the value inside the same cell. The same happens for Bp,Rd below.
                storia = storia + frm.formatta.formatta2_(NA1_50_ver_bul_FbRd_(testo), "(FD_05)(DV_01))", 1.0#) + " " + testo + "|"
                storia = storia + frm.formatta.formatta2_(NA1_34_ver_bul_FtEd(i, j), "(FD_06)(DV_01)(SC_|)", 1.0#)
                storia = storia + frm.formatta.formatta2_(NA1_34_ver_bul_FtRd, "(FD_05)(DV_00)(SC_|)", 1.0#)
                storia = storia + frm.formatta.formatta2_(NA1_50_ver_bul_BpRd_(testo), "(FD_06)(DV_01)", 1.0#) + " " + testo + "|"
                ' Returns the bolt's safety factor and sets pfato_camp to the interaction
                ' coefficient shown in the inter. column.
                fs_camp = NA1_50_ver_bul_fs_combinata_(i, j, pfato_camp, 1)
                storia = storia + frm.formatta.formatta2_(pfato_camp, "(FD_06)(DV_04)(SC_|)", 1.0#)
                ' The control helper sets inte1 to the governing check and fills testo. The
                ' verdict cell is the helper's return value, a pipe, then that testo.
                testo = NA1_50_ver_bul_controllo_(i, j, fs_camp, inte1, testo) + "|" + testo
                ' selezionato keeps inte1 from the row with the smallest Fs. Because the
                ' comparison is strict, ties keep the earlier row.
                If minimo > fs_camp Then
                    minimo = fs_camp
                    selezionato = inte1
                End If
                storia = storia + frm.formatta.formatta2_(fs_camp, "(FD_05)(DV_02)(SC_|)", 1.0#) + testo
                ' A row is printed when it was marked above, when the report is extended, or when
                ' its verdict text contains "NO". This way failing rows appear even in a short
                ' report.
                If MatrNStampa(i, j) = 1 Or NA1_ver_relazestesa_(dadove) = 1 Or testo.Contains("NO") = True Then
                    re1.RL5_ins_tabella(storia, 1, 0)
                End If
            Next j
        Next i
        ' The 0.9999999 threshold treats Fs from 1 upward as verified. Worked example: minimo 0.98
        ' gives the non_verificato icon and label "0.98"; minimo 1.25 gives verificato and "1.25";
        ' minimo 150 gives verificato and ">100".
        If minimo < (0.9999999) Then
            NA1_00_verifiche.PB_ver_bul.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
        Else
            NA1_00_verifiche.PB_ver_bul.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        End If
        If minimo < 100.0# Then
            NA1_00_verifiche.LB_ver_bul_valore.Text = CStr(Math.Round(minimo, 2))
        Else
            NA1_00_verifiche.LB_ver_bul_valore.Text = ">100"
        End If
        ' Maps the governing check of the worst bolt row: 0 interaction, 1 tension, 2 bearing, any
        ' other value punching. If there are no rows, selezionato stays at its default 0.
        If selezionato = 0 Then
            NA1_00_verifiche.LB_ver_bul_dadove.Text = "Interazione"
        ElseIf selezionato = 1 Then
            NA1_00_verifiche.LB_ver_bul_dadove.Text = "Trazione"
        ElseIf selezionato = 2 Then
            NA1_00_verifiche.LB_ver_bul_dadove.Text = "Rifollamento"
        Else
            NA1_00_verifiche.LB_ver_bul_dadove.Text = "Punzonamento"
        End If


        If NA1_ver_relazcommentata_(dadove) = 1 Then
            re1.RL5_ins_cambiolinea(1)
            re1.RL5_ins_testo("Significato delle sigle:", 2)
            re1.RL5_ins_testo("b {|txt==|tab=1|} bullone esaminato(da 1 a 4)", 1)
            re1.RL5_ins_testo("F{|txt=v,Ed|pedice=1|} {|txt==|tab=1|} taglio agente sul singolo bullone", 1)
            re1.RL5_ins_testo("F{|txt=v,Rd|pedice=1|} {|txt==|tab=1|} taglio resistente del singolo bullone", 1)
            re1.RL5_ins_testo("F{|txt=b,Rd|pedice=1|} {|txt==|tab=1|} resistenza a rifollamento del piatto (P:piastra; T:trave)", 1)
            re1.RL5_ins_testo("F{|txt=t,Ed|pedice=1|} {|txt==|tab=1|} trazione agente sul singolo bullone", 1)
            re1.RL5_ins_testo("F{|txt=t,Rd|pedice=1|} {|txt==|tab=1|} resistenza a trazione del singolo bullone", 1)
            re1.RL5_ins_testo("B{|txt=p,Rd|pedice=1|} {|txt==|tab=1|} resistenza a punzonamento del piatto (P:piastra; T:trave)", 1)
            re1.RL5_ins_testo("Inter. {|txt==|tab=1|} coeff. Interazione (formula 4.2.65)", 1)
        End If


        ' -----------------------------------------------------
        '   saldature
        ' -----------------------------------------------------

        For ii = 0 To 1

            ' Pass ii = 0 handles the lower gusset welds and ii = 1 the upper ones. The weld
            ' arrays take ii as their first index, and minimo and the selection matrix are reset
            ' per pass.
            minimo = 999999.0#

            ' tabella
            NA1_50_ver_annulla_stampa(MatrNStampa)
            ' Marks the rows with the largest orthogonal sigma, orthogonal tau and parallel tau.
            ' One more mark per throat method is added inside the branch below.
            NA1_50_ver_sal_sigma_orto_max(ii, r_max, pr_max)
            NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
            NA1_50_ver_sal_tau_orto_max(ii, r_max, pr_max)
            NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
            NA1_50_ver_sal_tau_par_max(ii, r_max, pr_max)
            NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)

            re1.RL5_ins_cambioparagrafo(1)
            If ii = 0 Then

                re1.RL5_ins_titolo2("SALDATURE INFERIORI DEI FAZZOLETTI", 2)
                ' commento
                If NA1_ver_relazcommentata_(dadove) = 1 Then
                    stringa = "I cordoni di saldatura sono verificati in accordo con le {|txt=[N.T.C. 2008 - (4.2.8.2.4)].|corsivo=1|} La sezione di gola e' considerata "
                    If NA1_31_sald_tipover = 0 Then
                        stringa = stringa + " nella sua effettiva posizione. "
                    Else
                        stringa = stringa + " in posizione ribaltata. "
                    End If
                    stringa = stringa + "Il confronto tra tensione agente e tensione resistente viene condotto nei quattro punti piu' esterni " + _
                                        "dei cordoni di saldatura. Le tabelle seguenti riportano i valori ottenuti per i vari casi di carico e sestetti di sollecitazione."
                    re1.RL5_ins_testo(stringa, 2)
                End If

                ' The weld resistance is taken for the thinner of plate and gusset, e.g. plate 15
                ' mm and gusset 10 mm give spemin 10.
                spemin = Math.Min(NA1_31_pia_spe, NA1_31_faz_spe)
            Else

                re1.RL5_ins_titolo2("SALDATURE SUPERIORI DEI FAZZOLETTI", 2)
                ' For the upper welds the governing thickness is the smaller of NA1_32_arc.b and
                ' the gusset thickness.
                spemin = Math.Min(NA1_32_arc.b, NA1_31_faz_spe)

            End If
            ' NA1_31_sald_tipover picks the throat model for both passes. With 0 the effective
            ' throat is used, with one ideal stress per node. Any other value uses the overturned
            ' throat, with two ideal stresses and two resistances.
            If NA1_31_sald_tipover = 0 Then

                ' 0 = tensione di giunto
                ' 1 = tensioni in parete
                NA1_50_ver_sal_tens_id_gola_effet_max(ii, r_max, pr_max)
                ' Also marks the row with the largest ideal stress on the effective throat.
                NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)

                If NA1_32_sol(0).locale = 1 Then
                    ' Chr(92) inserts a backslash into the rtf variant of each symbol, while the
                    ' txt variant spells the name.
                    stringa = "sol |nod| " + "{|txt=S|rtf=" + Chr(92) + "s" + "|}" + " ort |" + _
                        "{|txt=tau|rtf= " + Chr(92) + "t |}" + " ort|" + _
                        "{|txt=tau|rtf= " + Chr(92) + "t |}" + " par| " + _
                        "{|txt=S|rtf=" + Chr(92) + "s" + "|}" + " id. |Ten.res| Fs |VE|"
                Else
                    stringa = "sol |cas 3D| N3D |nod| " + "{|txt=S|rtf=" + Chr(92) + "s" + "|}" + " ort |" + _
                        "{|txt=tau|rtf= " + Chr(92) + "t |}" + " ort|" + _
                        "{|txt=tau|rtf= " + Chr(92) + "t |}" + " par| " + _
                        "{|txt=S|rtf=" + Chr(92) + "s" + "|}" + " id. |Ten.res| Fs |VE|"
                End If
                re1.RL5_ins_tabella(stringa, 1, 0)
                For i = 0 To NA1_32_sol(0).Numero - 1
                    NA1_00_principale.informa_c.Text = "Saldature : " + CStr(i + 1) + " / " + CStr(NA1_32_sol(0).Numero)
                    NA1_00_principale.informa_c.Refresh()
                    stringa = NA1_50_ver_servizio_casinodi_(0, i)
                    ' Four weld nodes per solicitation, numbered 1 to 4 in the nod column.
                    For j = 0 To 3

                        storia = stringa + frm.formatta.formatta2_(j + 1, "(FD_03)(NP_1)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_34_ver_sal_sigma_orto(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_34_ver_sal_tau_orto(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_34_ver_sal_tau_par(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_50_ver_sal_tens_id_gola_effettiva_(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        ' The resistance depends only on spemin, so it is the same on every row of
                        ' the pass.
                        storia = storia + frm.formatta.formatta2_(MA1_modulo.MA4_acc_sal_res_gol_eff_(spemin, -1, 0), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        pfato_camp = NA1_50_ver_sal_fs_eff_(spemin, ii, i, j)
                        storia = storia + frm.formatta.formatta2_(pfato_camp, "(FD_04)(DV_02)(SC_|)", 1.0#)
                        If minimo > pfato_camp Then minimo = pfato_camp
                        storia = storia + NA1_50_ver_sal_controllo_gola_effettiva_(spemin, ii, i, j, testo) + "|" + testo
                        If MatrNStampa(i, j) = 1 Or NA1_ver_relazestesa_(dadove) = 1 Or storia.Contains("NO") = True Then
                            re1.RL5_ins_tabella(storia, 1, 0)
                        End If
                    Next j
                Next i
            Else

                ' tensioni in parete
                NA1_50_ver_sal_tens_id_gola_ribal1_max(ii, r_max, pr_max)
                ' Marks the rows with the largest value of each of the two ideal stresses, so both
                ' governing cases survive a short report.
                NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
                NA1_50_ver_sal_tens_id_gola_ribal2_max(ii, r_max, pr_max)
                NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)

                If NA1_32_sol(0).locale = 1 Then
                    stringa = "sol |nod| n ort | t ort |" + "{|txt=tau|rtf= " + Chr(92) + "t |}" + " par|Tens 1 |Resist 1|Tens 2 |Resist 2| Fs |VE|"
                Else
                    stringa = "sol |cas 3D| N3D |nod| n ort | t ort |" + "{|txt=tau|rtf= " + Chr(92) + "t |}" + " par|Tens 1 |Resist 1|Tens 2 |Resist 2| Fs |VE|"
                End If
                re1.RL5_ins_tabella(stringa, 1, 0)
                For i = 0 To NA1_32_sol(0).Numero - 1
                    NA1_00_principale.informa_c.Text = "Saldature : " + CStr(i + 1) + " / " + CStr(NA1_32_sol(0).Numero)
                    NA1_00_principale.informa_c.Refresh()
                    stringa = NA1_50_ver_servizio_casinodi_(0, i)
                    For j = 0 To 3
                        storia = stringa + frm.formatta.formatta2_(j + 1, "(FD_03)(NP_1)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_34_ver_sal_n_orto(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_34_ver_sal_t_orto(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_34_ver_sal_tau_par(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        ' Each of the two ideal stresses is printed next to its own resistance.
                        ' The Fs from NA1_50_ver_sal_fs_ribmin_ is what minimo tracks.
                        storia = storia + frm.formatta.formatta2_(NA1_50_ver_sal_tens_id_gola_ribaltata1_(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(MA1_modulo.MA4_acc_sal_res_gol_rib_1_(spemin, -1, 0), "(FD_08)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(NA1_50_ver_sal_tens_id_gola_ribaltata2_(ii, i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                        storia = storia + frm.formatta.formatta2_(MA1_modulo.MA4_acc_sal_res_gol_rib_2_(spemin, -1, 0), "(FD_08)(DV_01)(SC_|)", 1.0#)
                        pfato_camp = NA1_50_ver_sal_fs_ribmin_(spemin, ii, i, j)
                        storia = storia + frm.formatta.formatta2_(pfato_camp, "(FD_04)(DV_02)(SC_|)", 1.0#)
                        storia = storia + NA1_50_ver_sal_controllo_gola_ribaltata_(spemin, ii, i, j, testo) + "|" + testo
                        If minimo > pfato_camp Then minimo = pfato_camp
                        If MatrNStampa(i, j) = 1 Or NA1_ver_relazestesa_(dadove) = 1 Or storia.Contains("NO") = True Then
                            re1.RL5_ins_tabella(storia, 1, 0)
                        End If
                    Next j
                Next i
            End If

            ' Each pass writes its own icon and label, lower welds for ii = 0 and upper welds for
            ' ii = 1, using the same thresholds as the bolts.
            If ii = 0 Then
                If minimo < (0.9999999) Then
                    NA1_00_verifiche.PB_ver_sald_faz_inf.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
                Else
                    NA1_00_verifiche.PB_ver_sald_faz_inf.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
                End If
                If minimo < 100.0# Then
                    NA1_00_verifiche.LB_ver_sald_faz_inf.Text = CStr(Math.Round(minimo, 2))
                Else
                    NA1_00_verifiche.LB_ver_sald_faz_inf.Text = ">100"
                End If

            Else
                If minimo < (0.9999999) Then
                    NA1_00_verifiche.PB_ver_sald_faz_sup.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
                Else
                    NA1_00_verifiche.PB_ver_sald_faz_sup.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
                End If
                If minimo < 100.0# Then
                    NA1_00_verifiche.LB_ver_sald_faz_sup.Text = CStr(Math.Round(minimo, 2))
                Else
                    NA1_00_verifiche.LB_ver_sald_faz_sup.Text = ">100"
                End If

            End If

        Next ii
        If NA1_ver_relazcommentata_(dadove) = 1 Then

            ' A single legend follows both passes, chosen by the same NA1_31_sald_tipover value
            ' that chose the table layout.
            If NA1_31_sald_tipover = 0 Then
                re1.RL5_ins_cambiolinea(1)
                re1.RL5_ins_testo("Significato delle sigle:", 2)
                re1.RL5_ins_testo("nod{|txt==|tab=1|} nodo del cordone di saldatura esaminato", 1)
                re1.RL5_ins_testo("{|txt=S|rtf=" + Chr(92) + "s" + "|} ort{|txt==|tab=1|} sigma ortogonale", 1)
                re1.RL5_ins_testo("{|txt=tau|rtf=" + Chr(92) + "t" + "|} ort{|txt==|tab=1|} tau ortogonale", 1)
                re1.RL5_ins_testo("{|txt=tau|rtf=" + Chr(92) + "t" + "|} par{|txt==|tab=1|} tau parallela", 1)
                re1.RL5_ins_testo("{|txt=S|rtf=" + Chr(92) + "s" + "|} id.{|txt==|tab=1|} sigma ideale", 1)
                re1.RL5_ins_testo("Ten.res{|txt==|tab=1|} tensione resistente", 1)
            Else
                re1.RL5_ins_cambiolinea(1)
                re1.RL5_ins_testo("Significato delle sigle:", 2)
                re1.RL5_ins_testo("nod = nodo del cordone di saldatura esaminato", 1)
                re1.RL5_ins_testo("n ort = sforzo normale ortogonale", 1)
                re1.RL5_ins_testo("t ort = sforzo tangenziale ortogonale", 1)
                re1.RL5_ins_testo("Tens 1 = tensione ideale (formula 4.2.78)", 1)
                re1.RL5_ins_testo("Resist 1 = tensione resistente calcolata con {|txt=beta|rtf=" + Chr(92) + "b" + "|}{|txt=1|pedice=1|}", 1)
                re1.RL5_ins_testo("Tens 2 = tensione ideale (formula 4.2.79)", 1)
                re1.RL5_ins_testo("Resist 2 = tensione resistente calcolata con {|txt=beta|rtf=" + Chr(92) + "b" + "|}{|txt=2|pedice=1|}", 1)
            End If
        End If


        ' -----------------------------------------------------
        '   fazzoletti
        ' -----------------------------------------------------

        minimo = 999999.0#

        ' tabella
        NA1_50_ver_annulla_stampa(MatrNStampa)
        ' Marks the gusset rows with the largest sigma, tau and ideal sigma.
        NA1_50_ver_faz_sigma_max(r_max, pr_max)
        NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
        NA1_50_ver_faz_tau_max(r_max, pr_max)
        NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
        NA1_50_ver_faz_sigid_max(r_max, pr_max)
        NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)

        re1.RL5_ins_cambioparagrafo(1)
        re1.RL5_ins_titolo2("FAZZOLETTI", 2)

        If NA1_ver_relazcommentata_(dadove) = 1 Then
            re1.RL5_ins_testo("Sui fazzoletti di collegamento viene condotta un'analisi" + _
                              " tensionale in campo elastico, secondo quanto previsto dalle {|txt=[N.T.C 2008 - (4.2.4.1.2)]|corsivo=1|}." + _
                              " Le tensioni agenti derivano da un'analisi in pressoflessione deviata condotta in sei diversi punti dei fazzoletti e sono confrontate" + _
                              " con la tensione resistente del materiale scelto ridotta con il coefficiente indicato dalle norme. La tabella seguente riporta i valori ottenuti" + _
                              " per i vari casi di carico e sestetti di sollecitazione.", 2)
        End If


        ' The header follows NA1_32_sol(0).locale, as in the tables above.
        If NA1_32_sol(0).locale = 1 Then
            stringa = "sol |nod| " + "{|txt=sigma|rtf= " + " " + Chr(92) + "s  " + "|}" + " | " + " {|txt=tau|rtf=" + " " + Chr(92) + "t " + "|}" + _
                      "  |" + "{|txt=sig.|rtf= " + " " + Chr(92) + "s " + "|}" + " id|fyk/" + "{|txt=g|rtf=" + Chr(92) + "g" + "|}" + "M0|  Fs  |VE|"
        Else
            stringa = "sol |cas 3D| N3D |nod| " + "{|txt=sigma|rtf= " + " " + Chr(92) + "s  " + "|}" + " | " + " {|txt=tau|rtf=" + " " + Chr(92) + "t " + "|}" + _
                      "  |" + "{|txt=sig.|rtf= " + " " + Chr(92) + "s " + "|}" + " id|fyk/" + "{|txt=g|rtf=" + Chr(92) + "g" + "|}" + "M0|  Fs  |VE|"
        End If

        re1.RL5_ins_tabella(stringa, 1, 0)

        For i = 0 To NA1_32_sol(0).Numero - 1

            NA1_00_principale.informa_c.Text = "Fazzoletti : " + CStr(i + 1) + " / " + CStr(NA1_32_sol(0).Numero)
            NA1_00_principale.informa_c.Refresh()

            stringa = NA1_50_ver_servizio_casinodi_(0, i)

            ' Six gusset points per solicitation (j = 0 to 5); this is the widest second index
            ' MatrNStampa has to hold.
            For j = 0 To 5
                storia = stringa + frm.formatta.formatta2_(j + 1, "(FD_03)(NP_1)(SC_|)", 1.0#)
                storia = storia + frm.formatta.formatta2_(NA1_34_ver_faz_sigma(i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                storia = storia + frm.formatta.formatta2_(NA1_34_ver_faz_tau(i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                storia = storia + frm.formatta.formatta2_(NA1_34_ver_faz_sigid(i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                ' The resistance is fyk for the gusset thickness divided by gammaM0, the same on
                ' every row.
                storia = storia + frm.formatta.formatta2_(MA1_modulo.MA4_acc_fyk_eff_(NA1_31_faz_spe, -1, 0) / MA1_modulo.MA4_gammaM0_(), "(FD_07)(DV_01)(SC_|)", 1.0#)
                pfato_camp = NA1_50_ver_faz_fs_(i, j)
                storia = storia + frm.formatta.formatta2_(pfato_camp, "(FD_06)(DV_02)(SC_|)", 1.0#)
                If minimo > pfato_camp Then
                    minimo = pfato_camp
                End If
                storia = storia + NA1_50_ver_faz_controllo_(i, j, testo) + "|" + testo
                If MatrNStampa(i, j) = 1 Or NA1_ver_relazestesa_(dadove) = 1 Or storia.Contains("NO") = True Then
                    re1.RL5_ins_tabella(storia, 1, 0)
                End If
            Next j
        Next i
        If NA1_ver_relazcommentata_(dadove) = 1 Then
            re1.RL5_ins_cambiolinea(1)
            re1.RL5_ins_testo("Significato delle sigle:", 2)
            re1.RL5_ins_testo("nod {|txt==|tab=1|} nodo del fazzoletto esaminato", 1)
            re1.RL5_ins_testo("{|txt=sigma|rtf=" + Chr(92) + "s" + "|} {|txt==|tab=1|} tensione normale agente", 1)
            re1.RL5_ins_testo("{|txt=tau|rtf=" + Chr(92) + "t" + "|} {|txt==|tab=1|} tensione tangenziale agente", 1)
            re1.RL5_ins_testo("{|txt=sig.|rtf=" + Chr(92) + "s" + "|} id {|txt==|tab=1|} sigma ideale", 1)
            re1.RL5_ins_testo("f{|txt=yk|pedice=1|}/" + "{|txt=g|rtf=" + Chr(92) + "g" + "|}" + "{|txt=M0|pedice=1|} {|txt==|tab=1|} tensione resistente", 1)
        End If

        ' Gusset icon and label, with the same thresholds as the bolts.
        If minimo < (0.9999999) Then
            NA1_00_verifiche.PB_ver_faz.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
        Else
            NA1_00_verifiche.PB_ver_faz.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        End If
        If minimo < 100.0# Then
            NA1_00_verifiche.LB_ver_faz.Text = CStr(Math.Round(minimo, 2))
        Else
            NA1_00_verifiche.LB_ver_faz.Text = ">100"
        End If


        ' -----------------------------------------------------
        '   trave com/trac
        ' -----------------------------------------------------

        If NA1_31_nerv_num = 0 Then

            ' Without stiffeners the web is checked in compression and/or tension, each for a
            ' single governing solicitation. minimo starts high so the tension branch can compare
            ' with it.
            minimo = 999999.0#

            ' anima compressione
            If NA1_34_ver_anima_FcwEd <= 0.0# Then

                ' Entered when FcwEd is zero or negative; the tension test below is independent,
                ' so both branches can run in one call.
                re1.RL5_ins_cambioparagrafo(1)
                re1.RL5_ins_titolo2("TRAVE - COMPRESSIONE ANIMA [EC3-1-8 6.2.6.2]", 2)

                If NA1_ver_relazcommentata_(dadove) = 1 Then
                    re1.RL5_ins_testo("Numero nervature:" + CStr(NA1_31_nerv_num), 1)
                    re1.RL5_ins_testo("Il nodo in esame viene assimilato ad un nodo trave - colonna: la trave principale rappresenta la colonna mentre i fazzoletti di collegamento sostituiscono le ali della trave. La resistenza a compressione e' calcolata come descritto nella {|txt=[UNI EN 1993-1-8 - (6.2.6.2)]|corsivo=1|}. Questa verifica viene svolta per un solo sestetto di sollecitazioni: quello che produce lo sforzo normale maggiore (in valore assoluto). Si riassumono i valori dei parametri adottati e l'esito della verifica.", 2)
                End If

                ' beta and kwc are printed as constants 1; omega, beff and twc come from the
                ' stored web results.
                stringa = "{|txt=omega|rtf=" + Chr(92) + "w" + "|}= " + CStr(Math.Round(NA1_34_ver_anima_omega_com, 2))
                stringa = stringa + " ; {|txt=beta|rtf=" + Chr(92) + "b" + "|}= 1 ; kwc= 1"
                stringa = stringa + " ; beff= " + CStr(Math.Round(NA1_34_ver_anima_beff_com, 2))
                stringa = stringa + " ; twc= " + CStr(Math.Round(NA1_34_ver_anima_twc, 2)) + " ;"
                re1.RL5_ins_tabella(stringa, 1, 0)

                stringa = "{|txt=lambda|rtf=" + Chr(92) + "l" + "|} p= " + CStr(Math.Round(NA1_34_ver_anima_lambda_p, 2))
                stringa = stringa + " ; {|txt=rho|rtf=" + Chr(92) + "r" + "|}= " + CStr(Math.Round(NA1_34_ver_anima_Ro, 2))
                re1.RL5_ins_tabella(stringa, 1, 0)

                ' FcwcRd is stored with a negative sign and is printed negated; the Fs call below
                ' passes -FcwcRd for the same reason.
                stringa = "FcwRd     = " + CStr(Math.Round(NA1_34_ver_anima_FcwcRd * -1, 1)) + " resistenza di progetto"
                re1.RL5_ins_tabella(stringa, 1, 0)

                stringa = "FcwEd     = " + CStr(Math.Round(NA1_34_ver_anima_FcwEd, 1)) + " forza massima agente ("
                ' Stored solicitation indexes start at 0, so 1 is added to match the 1-based sol
                ' numbers in the tables.
                stringa = stringa + "sollecitazione=" + CStr(NA1_34_ver_anima_punses_com + 1) & ")"
                re1.RL5_ins_tabella(stringa, 1, 0)

                minimo = NA1_50_fs_(-NA1_34_ver_anima_FcwcRd, NA1_34_ver_anima_FcwEd)
                stringa = "Fs        = " + CStr(Math.Round(minimo, 2))
                If minimo < (0.9999999) Then
                    stringa = stringa + "  NON VERIFICATO (9)"
                    ' Raises message slot 9 so the failure is listed again in the closing section.
                    NA1_34_ver_msg_attivo(9) = 1
                    NA1_00_verifiche.PB_ver_anima.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
                Else
                    stringa = stringa + "  VERIFICATO"
                    NA1_00_verifiche.PB_ver_anima.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
                End If
                If minimo < 100.0# Then
                    NA1_00_verifiche.LB_ver_anima.Text = CStr(Math.Round(minimo, 2))
                Else
                    NA1_00_verifiche.LB_ver_anima.Text = ">100"
                End If
                NA1_00_verifiche.Lb_esito_ver_anima.Text = "Anima trave principale"
                re1.RL5_ins_tabella(stringa, 1, 0)

            End If

            ' anima trazione
            If NA1_34_ver_anima_FtwEd > 0.0# Then

                ' Entered when FtwEd is positive, which needs no compression result; if
                ' compression was skipped, minimo is still 999999.
                re1.RL5_ins_cambioparagrafo(1)
                re1.RL5_ins_titolo2("TRAVE - TRAZIONE ANIMA [EC3-1-8 (6.2.6.3)]", 2)

                If NA1_ver_relazcommentata_(dadove) = 1 Then
                    re1.RL5_ins_testo("Numero nervature:" + CStr(NA1_31_nerv_num), 1)
                    re1.RL5_ins_testo("Il nodo in esame viene assimilato ad un nodo trave - colonna: la trave principale rappresenta la colonna mentre i fazzoletti di collegamento sostituiscono le ali della trave. La resistenza a trazione e' calcolata come descritto nella {|txt=[UNI EN 1993-1-8 - (6.2.6.3)]|corsivo=1|}. Questa verifica viene svolta per un solo sestetto di sollecitazioni: quello che produce lo sforzo normale maggiore (in valore assoluto). Si riassumono i valori dei parametri adottati e l'esito della verifica.", 2)
                End If

                stringa = "{|txt=omega|rtf=" + Chr(92) + "w" + "|}= " + CStr(Math.Round(NA1_34_ver_anima_omega_tra, 2))
                stringa = stringa + " ; {|txt=beta|rtf=" + Chr(92) + "b" + "|}= 1 "
                stringa = stringa + " ; beff= " + CStr(Math.Round(NA1_34_ver_anima_beff_tra, 2))
                stringa = stringa + " ; twc= " + CStr(Math.Round(NA1_34_ver_anima_twc, 2)) + " ;"
                re1.RL5_ins_tabella(stringa, 1, 0)

                stringa = "FtwRd     = " + CStr(Math.Round(NA1_34_ver_anima_FtwcRd, 1)) + " resistenza di progetto"
                re1.RL5_ins_tabella(stringa, 1, 0)

                stringa = "FtwEd     = " + CStr(Math.Round(NA1_34_ver_anima_FtwEd, 1)) + " forza massima agente ("
                stringa = stringa + "nro sol=" + CStr(NA1_34_ver_anima_punses_tra + 1) & ")"
                re1.RL5_ins_tabella(stringa, 1, 0)

                ' Keeps the compression Fs, or 999999 if compression was not checked, so the form
                ' label can show the smaller of the two. For example, compression 1.8 and tension
                ' 1.2 give a label of "1.2".
                Fs_camp_prec = minimo
                minimo = NA1_50_fs_(NA1_34_ver_anima_FtwcRd, NA1_34_ver_anima_FtwEd)
                stringa = "Fs        = " + CStr(Math.Round(minimo, 2))
                If minimo < (0.9999999) Then
                    stringa = stringa + "  NON VERIFICATO (9)"
                    ' The same message slot 9 covers both web checks.
                    NA1_34_ver_msg_attivo(9) = 1
                    NA1_00_verifiche.PB_ver_anima.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
                Else
                    stringa = stringa + "  VERIFICATO"
                    NA1_00_verifiche.PB_ver_anima.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
                End If

                If minimo > Fs_camp_prec Then minimo = Fs_camp_prec
                If minimo < 100.0# Then
                    NA1_00_verifiche.LB_ver_anima.Text = CStr(Math.Round(minimo, 2))
                Else
                    NA1_00_verifiche.LB_ver_anima.Text = ">100"
                End If
                NA1_00_verifiche.Lb_esito_ver_anima.Text = "Anima trave principale"
                re1.RL5_ins_tabella(stringa, 1, 0)

            End If
        End If

        If NA1_31_nerv_num = 1 Then

            ' With one stiffener the web and stiffeners are checked as a cross section, with full
            ' row listing, like the gussets.
            minimo = 999999.0#

            ' 1 nervatura
            ' tabella
            NA1_50_ver_annulla_stampa(MatrNStampa)
            ' Marks the rows with the largest sigma, tau and ideal sigma of the cross section.
            NA1_50_ver_ani_1ne_sigma_max(r_max, pr_max)
            NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
            NA1_50_ver_ani_1ne_ttau_max(r_max, pr_max)
            NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)
            NA1_50_ver_ani_1ne_sigide_max(r_max, pr_max)
            NA1_50_ver_aggiungi_stampa(MatrNStampa, r_max, pr_max)

            ' The resistance uses the smaller of the stiffener thickness and NA1_32_trv.a.
            spemin = Math.Min(NA1_31_nerv_spe, NA1_32_trv.a)

            re1.RL5_ins_cambioparagrafo(1)
            re1.RL5_ins_titolo2("TRAVE - ANIMA - UNA NERVATURA", 2)

            If NA1_ver_relazcommentata_(dadove) = 1 Then
                re1.RL5_ins_testo("Numero nervature:" + CStr(NA1_31_nerv_num), 1)
                re1.RL5_ins_testo("Si analizza la sezione a croce costituita dall'anima della trave e dalle due nervature di irrigidimento. Le tensioni agenti sono calcolate nei 5 punti piu' sollecitati della sezione (centro e quattro estremi dei bracci della croce). La tabella seguente riporta i valori ottenuti per i vari casi di carico e sestetti di sollecitazione.", 2)
            End If

            If NA1_32_sol(0).locale = 1 Then
                stringa = "sol |nod| beff | " + "{|txt=sigma|rtf= " + " " + Chr(92) + "s  " + "|}" + " | " + " {|txt=tau|rtf=" + " " + Chr(92) + "t " + "|}" + _
                          "  |" + "{|txt=sig.|rtf= " + " " + Chr(92) + "s " + "|}" + " id|fyk/" + "{|txt=g|rtf=" + Chr(92) + "g" + "|}" + "M0|  Fs  |VE|"
            Else
                stringa = "sol |cas 3D| N3D |nod| beff | " + "{|txt=sigma|rtf= " + " " + Chr(92) + "s  " + "|}" + " | " + " {|txt=tau|rtf=" + " " + Chr(92) + "t " + "|}" + _
                          "  |" + "{|txt=sig.|rtf= " + " " + Chr(92) + "s " + "|}" + " id|fyk/" + "{|txt=g|rtf=" + Chr(92) + "g" + "|}" + "M0|  Fs  |VE|"
            End If
            re1.RL5_ins_tabella(stringa, 1, 0)

            For i = 0 To NA1_32_sol(0).Numero - 1
                NA1_00_principale.informa_c.Text = "Nervature : " + CStr(i + 1) + " / " + CStr(NA1_32_sol(0).Numero)
                NA1_00_principale.informa_c.Refresh()
                ' Five cross-section nodes per solicitation (j = 0 to 4).
                For j = 0 To 4

                    ' The beff column follows the sign of the solicitation's Nr. A positive value
                    ' uses the tension width and zero or negative uses the compression width; the
                    ' same two widths appear in the no-stiffener branch.
                    If NA1_32_sol(0).Nr(i) > 0.0# Then
                        camminimo = NA1_34_ver_anima_beff_tra
                    Else
                        camminimo = NA1_34_ver_anima_beff_com
                    End If
                    ' The prefix does not depend on j; it is recomputed for each node of the same
                    ' solicitation.
                    stringa = NA1_50_ver_servizio_casinodi_(0, i)
                    storia = stringa + frm.formatta.formatta2_(j + 1, "(FD_03)(NP_1)(SC_|)", 1.0#)
                    storia = storia + frm.formatta.formatta2_(camminimo, "(FD_06)(DV_02)(SC_|)", 1.0#)
                    storia = storia + frm.formatta.formatta2_(NA1_34_ver_ani_1ne_sigma(i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                    storia = storia + frm.formatta.formatta2_(NA1_50_ver_ani_1ne_tau_(i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                    storia = storia + frm.formatta.formatta2_(NA1_50_ver_ani_1ne_sigid_(i, j), "(FD_07)(DV_01)(SC_|)", 1.0#)
                    storia = storia + frm.formatta.formatta2_(MA1_modulo.MA4_acc_fyk_eff_(spemin, -1, 0) / MA1_modulo.MA4_gammaM0_(), "(FD_07)(DV_01)(SC_|)", 1.0#)
                    pfato_camp = NA1_50_ver_ani_1ne_fs_(i, j)
                    storia = storia + frm.formatta.formatta2_(pfato_camp, "(FD_06)(DV_02)(SC_|)", 1.0#)
                    If minimo > pfato_camp Then
                        minimo = pfato_camp
                    End If
                    storia = storia + NA1_50_ver_ani_1ne_controllo_(i, j, testo) + "|" + testo
                    If MatrNStampa(i, j) = 1 Or NA1_ver_relazestesa_(dadove) = 1 Or storia.Contains("NO") = True Then
                        re1.RL5_ins_tabella(storia, 1, 0)
                    End If
                Next j
            Next i

            ' The web icon and label are shared with the no-stiffener branch; here
            ' Lb_esito_ver_anima names web and stiffeners.
            If minimo < (0.9999999) Then
                NA1_00_verifiche.PB_ver_anima.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
            Else
                NA1_00_verifiche.PB_ver_anima.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
            End If
            If minimo < 100.0# Then
                NA1_00_verifiche.LB_ver_anima.Text = CStr(Math.Round(minimo, 2))
            Else
                NA1_00_verifiche.LB_ver_anima.Text = ">100"
            End If
            NA1_00_verifiche.Lb_esito_ver_anima.Text = "Anima trave e nervature"

            If NA1_ver_relazcommentata_(dadove) = 1 Then
                re1.RL5_ins_cambiolinea(1)
                re1.RL5_ins_testo("Significato delle sigle:", 2)
                re1.RL5_ins_testo("nod {|txt==|tab=1|} nodo della sezione a croce esaminato", 1)
                re1.RL5_ins_testo("{|txt=sigma|rtf=" + Chr(92) + "s" + "|} {|txt==|tab=1|} tensione normale agente", 1)
                re1.RL5_ins_testo("{|txt=tau|rtf=" + Chr(92) + "t" + "|} {|txt==|tab=1|} tensione tangenziale agente", 1)
                re1.RL5_ins_testo("{|txt=sig.|rtf=" + Chr(92) + "s" + "|} id {|txt==|tab=1|} sigma ideale", 1)
                re1.RL5_ins_testo("f{|txt=yk|pedice=1|}/" + "{|txt=g|rtf=" + Chr(92) + "g" + "|}" + "{|txt=M0|pedice=1|} {|txt==|tab=1|} tensione resistente", 1)
            End If
        End If

        If NA1_31_nerv_num = 2 Then

            ' With two stiffeners no web table is produced and only the label is set to "---".
            ' Other stiffener counts above 2 leave the web icon and label untouched.
            NA1_00_verifiche.LB_ver_anima.Text = "---"

        End If

        ' -----------------------------------------------------
        '   trave flangia
        ' -----------------------------------------------------

        re1.RL5_ins_cambioparagrafo(1)
        ' The flange check is printed for every stiffener count.
        re1.RL5_ins_titolo2("TRAVE - FLESSIONE FLANGIA [EC3-1-8 6.2.4]", 2)
        If NA1_ver_relazcommentata_(dadove) = 1 Then
            re1.RL5_ins_testo("La resistenza della flangia della trave e' calcolata considerando un elemento a T equivalente e applicando il metodo riportato nella norma {|txt=[UNI EN 1993-1-8 - (6.2.4 e 6.2.5)]|corsivo=1|}.", 1)
            re1.RL5_ins_testo("Il calcolo della lunghezza efficace e' condotto secondo il", 0)
            ' The effective-length table referred to depends on whether any stiffener is present:
            ' 6.4 without, 6.5 with.
            If NA1_31_nerv_num = 0 Then
                re1.RL5_ins_testo(" prospetto 6.4.", 1)
            Else
                re1.RL5_ins_testo(" prospetto 6.5.", 1)
            End If
            re1.RL5_ins_testo("Si riassumono i valori dei parametri adottati e l'esito della verifica.", 2)
        End If

        re1.RL5_ins_tabella("Numero nervature: " + CStr(NA1_31_nerv_num), 1, 0)

        re1.RL5_ins_tabella("Lunghezze efficaci:", 1, 0)
        ' The m2, lambda and alfa parameters exist only with one or two stiffeners, so that line
        ' is skipped otherwise.
        If NA1_31_nerv_num = 1 Or NA1_31_nerv_num = 2 Then
            stringa = "   m2= " + CStr(Math.Round(NA1_34_ver_flangia_leff_emm2, 1))
            stringa = stringa + " ; " + "{|txt=lambda|rtf=" + Chr(92) + "l" + "|}1= " + CStr(Math.Round(NA1_34_ver_flangia_leff_lambda1, 2))
            stringa = stringa + " ; " + "{|txt=lambda|rtf=" + Chr(92) + "l" + "|}2= " + CStr(Math.Round(NA1_34_ver_flangia_leff_lambda2, 2))
            stringa = stringa + " ; " + "{|txt=alfa|rtf=" + Chr(92) + "a" + "|}= " + CStr(Math.Round(NA1_34_ver_flangia_leff_alfa, 2))
            re1.RL5_ins_tabella(stringa, 1, 0)
        End If
        stringa = "   m= " + CStr(Math.Round(NA1_34_ver_flangia_leff_emme, 1))
        stringa = stringa + "; n= " + CStr(Math.Round(NA1_34_ver_flangia_leff_enne, 1))
        stringa = stringa + "; e= " + CStr(Math.Round(NA1_34_ver_flangia_leff_e0, 1))
        ' e1 is printed only when NA1_31_flan_fine_trave is 1; otherwise the cell shows ***.
        If NA1_31_flan_fine_trave = 1 Then
            stringa = stringa + "; e1= " + CStr(Math.Round(NA1_31_bul_e1, 1))
        Else
            stringa = stringa + "; e1= ***"
        End If
        stringa = stringa + "; p= " + CStr(Math.Round(NA1_34_ver_flangia_leff_p, 1))
        ' punmin(1) and punmin(2) are indexes into leff_val; each effective length is printed with
        ' its pattern number. minimo is used here only as scratch.
        minimo = NA1_34_ver_flangia_leff_val(NA1_34_ver_flangia_leff_punmin(1))
        stringa = stringa + "; leff1= " + CStr(Math.Round(minimo, 1)) + " (p." + CStr(NA1_34_ver_flangia_leff_punmin(1)) + ")"
        minimo = NA1_34_ver_flangia_leff_val(NA1_34_ver_flangia_leff_punmin(2))
        stringa = stringa + "; leff2= " + CStr(Math.Round(minimo, 1)) + " (p." + CStr(NA1_34_ver_flangia_leff_punmin(2)) + ")"
        re1.RL5_ins_tabella(stringa, 1, 0)

        re1.RL5_ins_tabella("Momenti plastici resistenti:", 1, 0)
        stringa = "   Mpl,1,Rd = " + CStr(Math.Round(NA1_34_ver_flangia_MplRd(1), 1))
        stringa = stringa + " ; Mpl,2,Rd = " + CStr(Math.Round(NA1_34_ver_flangia_MplRd(2), 1))
        re1.RL5_ins_tabella(stringa, 1, 0)

        re1.RL5_ins_tabella("Resistenza di progetto:", 1, 0)
        stringa = "   FT,1,Rd = " + CStr(Math.Round(NA1_34_ver_flangia_FT1Rd, 1))
        stringa = stringa + " ; FT,2,Rd = " + CStr(Math.Round(NA1_34_ver_flangia_FT2Rd, 1))
        stringa = stringa + " ; FT,1-2,Rd = " + CStr(Math.Round(NA1_34_ver_flangia_FT12Rd, 1))
        re1.RL5_ins_tabella(stringa, 1, 0)

        re1.RL5_ins_tabella("Verifica:", 1, 0)
        ' inte1 now holds the prevailing mode, used both as the index into punmin and to pick the
        ' wording and the picture below.
        inte1 = NA1_50_ver_flangia_leff_modo_prevalente_()
        stringa = "   percorso " + CStr(NA1_34_ver_flangia_leff_punmin(inte1)) + " ("
        If NA1_50_ver_flangia_leff_fila_individuale_(inte1) = 1 Then
            stringa = stringa + " fila individuale "
        Else
            stringa = stringa + " gruppo di file "
        End If
        If NA1_50_ver_flangia_leff_perc_circolare_(inte1) = 1 Then
            stringa = stringa + "- percorso circolare - estremita')"
        Else
            stringa = stringa + "- percorso non circolare - estremita')"
        End If
        re1.RL5_ins_tabella(stringa, 1, 0)

        stringa = "   FT,Rd = " + CStr(Math.Round(NA1_50_ver_flangia_FTRd_prevalente_(), 1))
        ' The wording follows NA1_31_flan_forze_contatto; the resistance itself comes from
        ' NA1_50_ver_flangia_FTRd_prevalente_.
        If NA1_31_flan_forze_contatto = 0 Then
            stringa = stringa + " (valore minimo adottato senza sviluppo di forze di contatto)"
        Else
            stringa = stringa + " (valore minimo adottato con sviluppo di forze di contatto)"
        End If
        re1.RL5_ins_tabella(stringa, 1, 0)

        stringa = "   FT,Ed = " + CStr(Math.Round(NA1_34_ver_flangia_FTEd, 1))
        stringa = stringa + " (num.sol.=" + CStr(NA1_34_ver_flangia_punses + 1) + " ; num.bul.=2)"
        ' The demand is twice FT,Ed, matching the "num.bul.=2" note. The same prevailing
        ' resistance printed above is passed as the resistance.
        pfato_camp = NA1_50_fs_(NA1_50_ver_flangia_FTRd_prevalente_(), NA1_34_ver_flangia_FTEd * 2)
        stringa = stringa + " ; Fs = " + CStr(Math.Round(pfato_camp, 2))
        If pfato_camp < (0.9999999) Then
            stringa = stringa + "  NON VERIFICATO (10)"
            ' Raises message slot 10 for the closing list.
            NA1_34_ver_msg_attivo(10) = 1
            NA1_00_verifiche.PB_ver_flangia.Image = NA1_00_verifiche.ImageList1.Images.Item("non_verificato")
        Else
            stringa = stringa + " VERIFICATO"
            NA1_00_verifiche.PB_ver_flangia.Image = NA1_00_verifiche.ImageList1.Images.Item("verificato")
        End If
        If pfato_camp < 100.0# Then
            NA1_00_verifiche.LB_ver_flangia.Text = CStr(Math.Round(pfato_camp, 2))
        Else
            NA1_00_verifiche.LB_ver_flangia.Text = ">100"
        End If
        re1.RL5_ins_tabella(stringa, 1, 0)

        If NA1_ver_relazcommentata_(dadove) = 1 Then
            re1.RL5_ins_cambiolinea(1)
            If relrtf = 1 Then
                re1.RL5_ins_testo("L'immagine seguente mostra il meccanismo di collasso della flangia che si verifica nel caso in esame." + _
                                  " Per le formule di l{|txt=eff|pedice=1|} si fa riferimento all'{|txt=EC3-1-8 (prospetto 6.4).|corsivo=1|}", 2)
                re1.RL5_ins_cambioparagrafo(1)

                ' The picture index is punmin(inte1) + 7, covering values 0 to 7 and pictures 7 to
                ' 14, with pattern 5 inserted at size -1. Any other value inserts no picture.
                If NA1_34_ver_flangia_leff_punmin(inte1) = 0 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(7), 50, -1, 1, 1)
                ElseIf NA1_34_ver_flangia_leff_punmin(inte1) = 1 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(8), 50, -1, 1, 1)
                ElseIf NA1_34_ver_flangia_leff_punmin(inte1) = 2 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(9), 50, -1, 1, 1)
                ElseIf NA1_34_ver_flangia_leff_punmin(inte1) = 3 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(10), 50, -1, 1, 1)
                ElseIf NA1_34_ver_flangia_leff_punmin(inte1) = 4 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(11), 50, -1, 1, 1)
                ElseIf NA1_34_ver_flangia_leff_punmin(inte1) = 5 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(12), -1, -1, 1, 1)
                ElseIf NA1_34_ver_flangia_leff_punmin(inte1) = 6 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(13), 50, -1, 1, 1)
                ElseIf NA1_34_ver_flangia_leff_punmin(inte1) = 7 Then
                    re1.RL5_ins_immagine_da_pictureBox(NA1_00_immagini.pbox_(14), 50, -1, 1, 1)
                End If
                re1.RL5_ins_cambioparagrafo(1)
            End If

        End If


        ' ------------------------------------------------------
        '  messaggi
        ' ------------------------------------------------------
        If NA1_50_ver_esiste_almeno_un_messaggio_(-1) = 1 Then
            ' Lists every message slot from 1 to NA1_34_ver_msg_nro whose flag is nonzero,
            ' including slots 9 and 10 raised above and any flag already set before this point.
            re1.RL5_ins_cambioparagrafo(1)
            re1.RL5_ins_titolo2("VERIFICHE NON SUPERATE", 2)
            For i = 1 To NA1_34_ver_msg_nro
                If NA1_34_ver_msg_attivo(i) <> 0 Then
                    ' Passing 0, as with the effective-length sentence above, keeps the number and
                    ' the message text on one line.
                    re1.RL5_ins_testo(frm.formatta.formatta2_(i, "(FD_02)(NP_1)", 1.0#) + ") ", 0)
                    re1.RL5_ins_testo(NA1_34_ver_msg_testo(i), 1)
                End If
            Next i
        End If

        ' Closes the output opened at the start; this is reached on every path except the early
        ' exit.
        re1.RL5_chiusura_file()

        ' Moves the caret of RT_verifiche to the start with nothing selected.
        NA1_00_verifiche.RT_verifiche.SelectionStart = 0
        NA1_00_verifiche.RT_verifiche.SelectionLength = 0

        ' Clears the progress text left by the last check loop.
        NA1_00_principale.informa_c.Text = ""

    End Sub

End Module
