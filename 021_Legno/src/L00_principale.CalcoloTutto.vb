Imports System.IO
Imports Microsoft.VisualBasic.Strings
Imports System.Math
Imports p_gest
Imports Legno.frm.formatta
Imports Legno.VarBan.VarieBanali

Partial Public Class L00_principale
  Inherits Form

  Sub f10_cal_calcolo_tutto(ByVal ritorno As Integer)
    Dim sic As Boolean, fspfdmax As Double
    Dim ii As Integer, jj As Integer, kk As Integer, ww As Integer, max_u1p As Integer, max_u2p As Integer, max_jj As Integer, jutile As Integer
    Dim filrelazione As String, filrelazionesintetica As String, filrisultgraf As String
    Dim fr As StreamWriter, fs As StreamWriter, fgrafico As StreamWriter
    Dim xasta As Double, fspfd As Double, fsklt As Double, fskc0t As Double, fsinftor As Double
    Dim str1 As String, str2 As String
    Dim riga As String
    Dim pmis As Integer

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'inizializzo il flag di aste parzialmente non verificabili
    ww = 0
    '''''''''''''''''''''''''''''''''''''
    str1 = ""

    '-------------------------------------------------------------------------------------------
    'Cerco le aste da verificare e ordino il file scrivendo l'alias di ordinamento sui dati 3D
    '-------------------------------------------------------------------------------------------
    fspfdmax = 0
    filrelazione = gest.Gestionale.ge2_dir.dirlav + "\" + l10_fil_nome_relaz_normale_()
    filrelazionesintetica = gest.Gestionale.ge2_dir.dirlav + "\" + l10_fil_nome_relaz_sintetico_()
    filrisultgraf = gest.Gestionale.ge2_dir.dirlav + "\" + l10_fil_nome_risultgrafici_3D_()
    l10_cal_cercaastedaverificare()
    ' The members are first sorted by name. Ticking the option then re-sorts them by section, and
    ' this order is the order of the reports.
    l10_cal_ordina_aste_per_nome()
    If ordinaPerSezione_c.Checked Then
      l10_cal_ordina_aste_per_sezione()
    End If
    '-------------------------------------------------------------------------
    'Verifico la coerenza dei casi di carico usati nei raggruppamenti di durata
    '-------------------------------------------------------------------------
    If l10_cas_coerenticon3D_() = 1 Then
      casiLabel_c.ForeColor = Color.Black
    Else
      casiLabel_c.ForeColor = Color.Red
      MsgBox("Casi di carico utilizzati non coerenti.", vbExclamation, "ASSOCIAZIONI CASI-CLASSI DI DURATA")
      Exit Sub
    End If

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Prendo la variabile che memorizza il numero delle progressive, sullo schermo
    'deciderà quante saranno stampabili ma qui vanno messe tutte.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    recordSeccoDaFile(gest.Gestionale.ge2_dir.dirlav + "\parametrilavoro", str1, "numero_sezioni_asta", sic, 1)
    If sic = False Then
      MsgBox("Errore in lettura di parametrilavoro!", vbCritical, gest.Gestionale.ge2_TITOLOPROG)
      Exit Sub
    End If
    ' Val gives 0 for a non-numeric entry. With 0 stations every station loop is skipped, and each
    ' member block in the graphic file declares no stations.
    l31_cas_nropro = Val(str1)

    ' Each StreamWriter overwrites an existing file of the same name. If a later writer fails to
    ' open, the Catch closes the ones already opened.
    Try
      fr = New StreamWriter(filrelazione)
      fs = New StreamWriter(filrelazionesintetica)
      fgrafico = New StreamWriter(filrisultgraf)

      '----------------------------------------------------------------------------------------------------------------
      'scrivo il file grafico
      fgrafico.WriteLine("Aste legno - % utilizzo materiale - " & l10_fil_nome_relaz_sintetico_)
      fgrafico.WriteLine("Legno %")
      fgrafico.WriteLine("0 numero_nodi")
      fgrafico.WriteLine("0 flag_visualizzazione_nodi")
      ' The header declares the number of members before any member block is written, so one block
      ' must follow for every member in the loop.
      fgrafico.WriteLine(l31_ast_numero & "  numero_aste")

      '----------------------------------------------------------------------------------------------------------------
      'intestazioni
      '----------------------------------------------------------------------------------------------------------------

      'File della relazione sintetica
      fs.WriteLine(frm.formatta.testoformattato_("VERIFICA ASTE IN LEGNO - RELAZIONE SINTETICA", 80, 1, 0, ""))
      fs.WriteLine("")
      fs.WriteLine("Lavoro          : " & gest.Gestionale.ge2_dir.lavoro)
      fs.WriteLine("Normativa       : NTC08 - EC5 (UNI EN 1995-1-1)")
      fs.WriteLine("Unità di misura : cm; daN; daN/cm; daNcm; daN/cm2; daN/cm3.")
      fs.WriteLine("Data            : " & Format(Now, "d/MM/yyyy - HH:mm"))
      fs.WriteLine("Numero aste     : " & l31_ast_numero)
      fs.WriteLine("")
      fs.WriteLine("RESISTENZE LIMITE RAGGIUNTE (%) :")
      fs.WriteLine("")
      fs.WriteLine("asta |sez|  b  | h   |fsPfd|fsIfl|fsIto|fsTau|   %   |VE|")

      'File della relazione di calcolo
      fr.WriteLine(frm.formatta.testoformattato_("VERIFICA ASTE IN LEGNO", 80, 1, 0, ""))
      fr.WriteLine("")
      fr.WriteLine("Lavoro          : " & gest.Gestionale.ge2_dir.lavoro)
      fr.WriteLine("Normativa       : NTC08 - EC5 (UNI EN 1995-1-1)")
      fr.WriteLine("Unità di misura : cm; daN; daN/cm; daNcm; daN/cm2; daN/cm3.")
      fr.WriteLine("Data            : " & Format(Now, "d/MM/yyyy - HH:mm"))
      fr.WriteLine("Numero aste     : " & l31_ast_numero)
      fr.WriteLine("")

      '----------------------------------------------------------------------------------------------------------------
      'scrivo i dati scalari sul legno
      '----------------------------------------------------------------------------------------------------------------
      fr.WriteLine(frm.formatta.testoformattato_("MATERIALE", 80, 1, 0, ""))
      fr.WriteLine("")
      fr.WriteLine("Descrizione: " & l32_mat.descrizione)
      fr.WriteLine(frm.formatta.testoformattato_("Norma      : " & l32_mat.norma, 40, 0, 1, "") & frm.formatta.testoformattato_("Classe      : " & l32_mat.classe, 40, 0, 0, ""))
      str1 = "fmk = " + formatta2_(l32_mat.fmk, "(FS_06)(DV_02)", 1)
      str1 = str1 + " ft0k= " + formatta2_(l32_mat.ft0k, "(FS_06)(DV_02)", 1)
      str1 = str1 + " ft90k=" + formatta2_(l32_mat.ft90k, "(FS_06)(DV_02)", 1)
      str1 = str1 + " fc0k= " + formatta2_(l32_mat.fc0k, "(FS_06)(DV_02)", 1)
      str1 = str1 + " fc90k=" + formatta2_(l32_mat.fc90k, "(FS_06)(DV_02)", 1)
      str1 = str1 + " fvk = " + formatta2_(l32_mat.fvk, "(FS_06)(DV_02)", 1)
      fr.WriteLine(str1)
      str1 = "E0m = " + formatta2_(l32_mat.E0m, "(FS_06)(DV_00)", 1)
      str1 = str1 + " E005= " + formatta2_(l32_mat.E005, "(FS_06)(DV_00)", 1)
      str1 = str1 + " E90m =" + formatta2_(l32_mat.E90m, "(FS_06)(DV_01)", 1)
      str1 = str1 + " Gm  = " + formatta2_(l32_mat.Gm, "(FS_06)(DV_01)", 1)
      str1 = str1 + " G005= " + formatta2_(l32_mat.G005_(), "(FS_06)(DV_01)", 1)
      fr.WriteLine(str1)
      str1 = "Rok = " + formatta2_(l32_mat.Rok, "(FS_06)(DV_05)", 1)
      str1 = str1 + " Rom = " + formatta2_(l32_mat.Rom, "(FS_06)(DV_05)", 1)
      fr.WriteLine(str1)

      fr.WriteLine("")
      fr.WriteLine(frm.formatta.testoformattato_("DATI [NTC08 4.4.6]", 80, 1, 0, ""))
      fr.WriteLine("")
      str1 = frm.formatta.testoformattato_("Tipo legno : " & l10_mat_tiplegn_descrizione_(-2), 40, 0, 1, "")
      str1 = str1 & "Riferimento : " & l10_mat_riferimento_()
      fr.WriteLine(str1)
      ' The service class is held zero-based and printed from 1.
      fr.WriteLine("Classe di servizio: " & (l31_mat_classe_servizio + 1) & " ; gM= " & l10_mat_gammaM_() & " ; kdef= " & l10_mat_kdef_() & " ; betaC= " & l10_mat_betaC_())


      '----------------------------------------------------------------------------------------------------------------
      'scrivo i dati riassuntivi dei casi associati nelle classi di durata
      '----------------------------------------------------------------------------------------------------------------
      fr.WriteLine("")
      str1 = "|classi di durata|Kmod |ft0d *|fc0d  |fmd  *|fvd   | Casi di carico    |"
      fr.WriteLine(str1)
      ' The loop covers five load duration classes, indices 0 to 4.
      For ii = 0 To 4
        str1 = "|" & frm.formatta.testoformattato_(l11_cladur_descrizione_(ii), 16, 0, 1, "") & "|"
        str1 = str1 & formatta2_(l10_mat_kmod_(ii), "(FD_05)(DV_03)(SC_|)(ZR_0)", 1)
        'Per le resistenze lasceremo i call delle resistenze che 
        'ci ritornano le resistenze generiche senza il calcolo del Kh,
        'Decidiamo nella stampa se mettere o meno o (*), in questo modo
        'l'utente è avvertito che in sede di verifica sarà fattibile il
        'coefficiente Kh.
        str1 = str1 & formatta2_(l10_mat_ft0d_(ii, -1), "(FD_06)(DV_02)(SC_|)(ZR_0)", 1) ' con -1 non si calcola col Kh
        str1 = str1 & formatta2_(l10_mat_fc0d_(ii), "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
        str1 = str1 & formatta2_(l10_mat_fmd_(ii), "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
        str1 = str1 & formatta2_(l10_mat_fvd_(ii), "(FD_06)(DV_02)(SC_|)(ZR_0)", 1)
        'Diamo o meno la visibilità dei casi associati nel legno alle classi di durata
        'si lavora sulla variabile stringa dei casi nella classe di durata che in questo verrà riempita
        str2 = l11_cas_stringa_(ii)
        ' A duration class with no cases is still printed, marked as not applicable.
        If str2 = "" Then
          str2 = "non prevista"
        End If
        str1 = str1 & frm.formatta.testoformattato_(str2, 19, 0, 1, "") & "|"
        fr.WriteLine(str1)
      Next
      fr.WriteLine(("(*) valori per Kh=1"))

      '----------------------------------------------------------------------------------------------------------------
      'scrivo i dati riassuntivi sui casi di carico
      '----------------------------------------------------------------------------------------------------------------
      fr.WriteLine("")
      fr.WriteLine(frm.formatta.testoformattato_("CASI DI CARICO", 80, 1, 0, ""))
      fr.WriteLine("")
      fr.WriteLine("|    N | Descrizione                      |   Soll.|")
      For ii = 0 To l31_cas3D_numero - 1
        'Solo i casi del 3D associati a una classe di durata li metto in stampa
        If l31_cas3D_puncladur(ii) <> -1 Then
          str1 = "|" & formatta2_(l32_casi3d.nomcas_cas(ii), "(FD_06)(NP_1)(SC_|)", 1)
          str1 = str1 & frm.formatta.testoformattato_(l32_casi3d.descas_cas(ii), 34, 0, 1, "") & "|"
          str1 = str1 & formatta2_(l32_casi3d.nroses_cas(ii), "(FD_08)(NP_1)(SC_|)", 1)
          fr.WriteLine(str1)
        End If
      Next

      '----------------------------------------------------------------------------------------------------------------
      'scrivo le caratteristiche geometrico/fisiche delle sezioni
      '----------------------------------------------------------------------------------------------------------------
      'Attualmente solo la sezione rettangolare non variabile.
      fr.WriteLine("")
      fr.WriteLine(frm.formatta.testoformattato_("SEZIONI RETTANGOLARI", 80, 1, 0, ""))
      fr.WriteLine("")
      fr.WriteLine("| N |  b  | h   |alfa |  A    |   Jz    |   Jy    |  Jtor   | Km  | Ksh |")
      For ii = 0 To l31_ast_numero - 1
        'stampo però solo le sezioni rettangolari di cui la sezione
        'non compare ancora nella tabella precedente
        jutile = 0
        If l32_sez3d.tipo_sez(l10_ast_psez3D_(ii)) = "R" Then
          For jj = 0 To ii - 1
            If l10_ast_psez3D_(jj) = l10_ast_psez3D_(ii) Then
              jutile = 1
              Exit For
            End If
          Next
        Else
          jutile = 1
        End If
        If jutile = 0 Then 'non trovata e non è una variabile
          str1 = "|" & formatta2_(l10_ast_psez3D_(ii) + 1, "(FD_03)(NP_1)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_base_(ii), "(FD_05)(DV_01)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_altezza_(ii), "(FD_05)(DV_01)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_alfa_(ii), "(FD_05)(DV_03)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_A_(ii), "(FD_07)(DV_01)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_Jzg_(ii), "(FD_09)(DV_01)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_Jyg_(ii), "(FD_09)(DV_01)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_Jtor_(ii), "(FD_09)(DV_01)", 1) & "|"
          str1 = str1 & formatta2_(l10_mat_Km_(ii), "(FD_05)(DV_02)", 1) & "|"
          str1 = str1 & formatta2_(l10_mat_Ksh_(ii), "(FD_05)(DV_03)", 1) & "|"
          fr.WriteLine(str1)
        End If
      Next

      '-----------------------------------------------------------------------------------------------------------------------
      '-------------------------------------ELABORAZIONE VERO E PROPRIA-------------------------------------------------------
      '-----------------------------------------------------------------------------------------------------------------------

      fr.WriteLine("")
      fr.WriteLine(frm.formatta.testoformattato_("VERIFICHE", 80, 1, 0, ""))
      info_c.ForeColor = Color.Black
      For ii = 0 To l31_ast_numero - 1
        ' Refresh repaints the label while the loop keeps the form busy, so progress shows member
        ' by member.
        info_c.Text = "A" & l32_str3d.m3d_nomast(l31_ast_pun3D(ii)) & "     " & (ii + 1) & " / " & l31_ast_numero
        info_c.Refresh()
        fr.WriteLine("")
        If l32_sez3d.tipo_sez(l10_ast_psez3D_(ii)) <> "R" Then 'non è rettangolare
          str1 = "Non rettang. (sezione n." + Str(l10_ast_psez3D_(ii) + 1) + ")"
          ww = 1
          jutile = 0
        Else
          str1 = "Rettangolare (sezione n." + Str(l10_ast_psez3D_(ii) + 1)
          str1 = str1 & "; b=" & Round(l10_sez_base_(ii), 1)
          str1 = str1 & "; h=" & Round(l10_sez_altezza_(ii), 1)
          str1 = str1 + ")"
          jutile = 1
        End If

        str2 = "ASTA ("
        str2 = str2 & l32_str3d.nomeNodoDaPunCor_(l32_str3d.m3d_punco1(l31_ast_pun3D(ii)), 1)
        str2 = str2 & "-" & l32_str3d.nomeNodoDaPunCor_(l32_str3d.m3d_punco2(l31_ast_pun3D(ii)), 1)
        str2 = str2 & ")" & Str(l32_str3d.m3d_nomast(l31_ast_pun3D(ii)))
        ' The dash run pads the heading line to 80 characters. If the two texts together exceed 78
        ' characters, kk goes negative, StrDup throws, and the Catch reports the failure as a file
        ' write error.
        kk = 80 - Len(str1) - Len(str2) - 2
        str1 = str1 & " " & StrDup(kk, "-") & " " & str2
        fr.WriteLine((str1))

        If jutile = 0 Then
          'Sezione in cui il calcolo non è ancora previsto
          'lo segnalo sul file della relazione sintetica
          str1 = formatta2_(l32_str3d.m3d_nomast(l31_ast_pun3D(ii)), "(FD_05)(NP_1)", 1) & "|"
          str1 = str1 & formatta2_(l10_ast_psez3D_(ii) + 1, "(FD_03)(NP_1)", 1) & "| tipo sezione non implementata."
        Else
          'Sezione calcolabile della quale ci accingiamo a elaborare 
          'trattandosi di sezione rettangolare applichiamo la seguente
          'formula 
          str1 = " Khz=" & Str(Round(l10_mat_Khz_(ii), 3))
          str1 = str1 & " ; Khy=" & Str(Round(l10_mat_Khy_(ii), 3))
          str1 = str1 & " ; Kht=" & Str(Round(l10_mat_Kht_(ii), 3))
          fr.WriteLine((str1))

          '-----------------------------------------------------------------------------------------------------------------------
          'stampo informazioni sul fattore di instabilità dell'asta
          fr.WriteLine("")
          fr.WriteLine("Instabilita' flessionale                         Instabilita' torsionale")
          fr.WriteLine("|As|   L0  | Lam  |LamRel|  k   | kc   |         |   L0  |Scrit |LamRel|K crit|")
          str1 = "| Z|"
          str1 = str1 & formatta2_(l10_ins_fle_lzeroZ_(ii), "(FD_07)(DV_02)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_fle_lambdaZ_(ii), "(FD_06)(DV_02)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_fle_lambdaRelZ_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_kZ_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_kcZ_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & "         |"
          str1 = str1 & formatta2_(l10_ins_tor_lzero_(ii), "(FD_07)(DV_02)(ZR_0)", 1) & "|"
          'Se stampo 999999 significa che non ha carico di punta e non lo posso mettere
          'in stampa altrimenti falsa la classificazione dell'elemento, quindi lo sostituisco
          'con asterischi.
          If l10_ins_tor_lzero_(ii) < NULLOLOC_generico Then
            str1 = str1 + " **** |"
          Else
            str1 = str1 & formatta2_(l10_ins_tor_sigmcritZ_(ii), "(FD_06)(DV_02)(ZR_0)", 1) & "|"
          End If
          str1 = str1 & formatta2_(l10_ins_tor_lambdaRelZ_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_tor_KcritZ_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          fr.WriteLine(str1)
          str1 = "| Y|"
          str1 = str1 & formatta2_(l10_ins_fle_lzeroY_(ii), "(FD_07)(DV_02)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_fle_lambdaY_(ii), "(FD_06)(DV_02)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_fle_lambdaRelY_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_kY_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_kcY_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & "         |"
          str1 = str1 & formatta2_(l10_ins_tor_lzero_(ii), "(FD_07)(DV_02)(ZR_0)", 1) & "|"
          If l10_ins_tor_lzero_(ii) < NULLOLOC_generico Then
            str1 = str1 + " **** |"
          Else
            str1 = str1 & formatta2_(l10_ins_tor_sigmcritY_(ii), "(FD_06)(DV_02)(ZR_0)", 1) & "|"
          End If
          str1 = str1 & formatta2_(l10_ins_tor_lambdaRelY_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(l10_ins_tor_KcritY_(ii), "(FD_06)(DV_03)(ZR_0)", 1) & "|"

          fr.WriteLine((str1))

          '-----------------------------------------------------------------------------------------------------------------------
          'leggo le sollecitazioni associate all'asta
          'qui aggiorno solo le caratteristiche dell'asta attuale
          'poichè van gestiti i parametri l10_cas_attuale..... questi valorizzati sono quelli
          'poi riletti all'interno delle progressive e dei casi.

          l10_cas_leggisollecitazioni(l32_str3d.m3d_nomast(l31_ast_pun3D(ii)), ritorno)
          ' On a read error the member loop stops, so the remaining members are not written. The
          ' reader has already shown the error; the files are closed before leaving.
          If ritorno = 0 Then
            'errore in lettura
            fr.Close()
            fs.Close()
            fgrafico.Close()
            Exit Sub
          End If

          '-----------------------------------------------------------------------------------------------------------------------
          'CALCOLO VERO E PROPRIO E VERIFICHE
          'si va progressiva per progressiva, verificando caso per caso
          'in questo modo lavora su una struttura di sollecitazione dell'intera
          'progressiva.

          '===================================================================
          'caricamento pressoflessione e taglio per tutte le progressive
          For kk = 0 To l31_cas_nropro - 1
            For jj = 0 To l31_cas3D_numero - 1
              ' Cases with no duration class (-1) are skipped here and in every print loop. The
              ' computed and printed sets match only while all these tests agree.
              If l31_cas3D_puncladur(jj) <> -1 Then
                For pmis = 0 To l31_cas_nroses(jj) - 1
                  'calcolo effettivo delle verifiche sui coefficienti di sicurezza
                  fspfd = l10_cal_pfd_fs_(ii, jj, kk, pmis)
                  fskc0t = l10_cal_ins_fle_fs_(ii, jj, kk, pmis)
                  fsinftor = l10_cal_ins_tor_fs_(ii, jj, kk, pmis)
                  fsklt = l10_cal_tau_fs_(ii, jj, kk, pmis)
                  fspfdmax = massimo_(fspfd, fskc0t, fsinftor, fsklt, fspfdmax)
                  'viene caricata nell'array la solita massima sollecitazione
                  'su tutte le sezioni per cogliere il modo e la progressiva
                  'oggetto di verifica
                  l31_ris_fspfd(l10_cas_posizionesestetto_(jj, kk, pmis)) = fspfd
                  l31_ris_fsins_fle(l10_cas_posizionesestetto_(jj, kk, pmis)) = fskc0t
                  l31_ris_fsins_tor(l10_cas_posizionesestetto_(jj, kk, pmis)) = fsinftor
                  l31_ris_fstau(l10_cas_posizionesestetto_(jj, kk, pmis)) = fsklt
                Next pmis
              End If
            Next jj
          Next kk

          '-----------------------------------------------------------------------------------------------------------------------
          'STAMPE
          'stampo per ogni progressiva la distanza dall'inizio dell'asta
          'e le sollecitazioni intervenute per verifica su tale progressiva
          For kk = 0 To l31_cas_nropro - 1
            If f10_cal_progressivastampabile_(kk) = 1 Then
              ' Stations are evenly spaced from 0 to the member length, so l31_cas_nropro must be
              ' at least 2. Example: length 400 and 5 stations give kk=2 at 200.
              xasta = Round(kk * l32_str3d.astaLunghezza_(l31_ast_pun3D(ii)) / (l31_cas_nropro - 1), 2)

              fr.WriteLine("")
              str1 = "                                                      ----- PROGR.("
              str1 = str1 & formatta2_(kk + 1, "(FD_02)(NP_1)", 1)
              str1 = str1 & ")" & formatta2_(xasta, "(FD_09)(DV_02)(ZR_0)", 1)
              fr.WriteLine((str1))
              fr.WriteLine("SOLLECITAZIONI      :")
              fr.WriteLine("| Caso |          MZ   |     MY   |     MT   |     N    |     TZ   |     TY   |")
              For jj = 0 To l31_cas3D_numero - 1
                If l31_cas3D_puncladur(jj) <> -1 Then
                  For pmis = 0 To l31_cas_nroses(jj) - 1
                    If f10_cal_sestettostampabile_(jj, kk, pmis) = 1 Then
                      str1 = "|" & formatta2_(l31_cas3D_nome(jj), "(FD_03)(NP_1)", 1)
                      str1 = str1 & "-" & formatta2_(pmis + 1, "(FD_02)(NP_1)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cas_mz_(jj, kk, pmis), "(FD_15)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cas_my_(jj, kk, pmis), "(FD_10)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cas_mx_(jj, kk, pmis), "(FD_10)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cas_fx_(jj, kk, pmis), "(FD_10)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cas_fz_(jj, kk, pmis), "(FD_10)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cas_fy_(jj, kk, pmis), "(FD_10)(DV_01)(ZR_0)", 1) & "|"
                      fr.WriteLine((str1))
                    End If
                  Next pmis
                End If
              Next jj
              fr.WriteLine("")
              fr.WriteLine("TENSIONI            :")
              fr.WriteLine("| Caso |St0d  Sc0d  Smzd  Smyd  fsPfd fsIfl fsIto|Ttozd Tzd Ttoyd Tyd fsTau|VE|")
              '-----------------------------------------------------------------------------------------------
              'ciclo delle stampe riguardante il caso
              For jj = 0 To l31_cas3D_numero - 1
                If l31_cas3D_puncladur(jj) <> -1 Then
                  For pmis = 0 To l31_cas_nroses(jj) - 1
                    If f10_cal_sestettostampabile_(jj, kk, pmis) = 1 Then
                      str1 = "|" & formatta2_(l31_cas3D_nome(jj), "(FD_03)(NP_1)", 1)
                      str1 = str1 & "-" & formatta2_(pmis + 1, "(FD_02)(NP_1)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cal_st0d_(ii, jj, kk, pmis), "(FD_05)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cal_sc0d_(ii, jj, kk, pmis), "(FD_05)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cal_smzd_(ii, jj, kk, pmis), "(FD_05)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cal_smyd_(ii, jj, kk, pmis), "(FD_05)(DV_01)(ZR_0)", 1) & "|"
                      'nuovi fattori di sicurezza questa volta calcolati contemporaneamente con stampe senza riferimento alla struttura per far tutto in una volta
                      fspfd = l10_cal_pfd_fs_(ii, jj, kk, pmis)
                      str1 = str1 & formatta2_(fspfd, "(FD_05)(DV_03)(ZR_0)", 1) & "|"
                      fskc0t = l10_cal_ins_fle_fs_(ii, jj, kk, pmis)
                      str1 = str1 & formatta2_(fskc0t, "(FD_05)(DV_03)(ZR_0)", 1) & "|"
                      fsinftor = l10_cal_ins_tor_fs_(ii, jj, kk, pmis)
                      str1 = str1 & formatta2_(fsinftor, "(FD_05)(DV_03)(ZR_0)", 1) & "|"

                      'pressoflessione elaborata quindi ora il taglio
                      str1 = str1 & formatta2_(l10_cal_tauTorZd_(ii, jj, kk, pmis), "(FD_04)(DV_02)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cal_tauzd_(ii, jj, kk, pmis), "(FD_04)(DV_01)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cal_tauTorYd_(ii, jj, kk, pmis), "(FD_04)(DV_02)(ZR_0)", 1) & "|"
                      str1 = str1 & formatta2_(l10_cal_tauyd_(ii, jj, kk, pmis), "(FD_04)(DV_01)(ZR_0)", 1) & "|"
                      fsklt = l10_cal_tau_fs_(ii, jj, kk, pmis)
                      str1 = str1 & formatta2_(fsklt, "(FD_05)(DV_03)(ZR_0)", 1) & "|"

                      'verifica soddisfatta se lo sono pressoflessione,
                      'instabilità flessionale, instabilità torsionale e taglio
                      If fspfd < 1.0001 And fskc0t < 1.0001 And fsinftor < 1.0001 And fsklt < 1.0001 Then
                        str1 = str1 & "si|"
                      Else
                        str1 = str1 & "no|"
                      End If
                      fr.WriteLine((str1))
                    End If
                  Next pmis
                End If
              Next jj
            End If
          Next kk

          '----------------------------------------------------------------------------------------------------------------
          'scrivo informazioni conclusive sull'asta sul file della relazione sintetica
          '----------------------------------------------------------------------------------------------------------------
          str1 = formatta2_(l32_str3d.m3d_nomast(l31_ast_pun3D(ii)), "(FD_05)(NP_1)", 1) & "|"
          str1 = str1 & formatta2_(l10_ast_psez3D_(ii) + 1, "(FD_03)(NP_1)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_base_(ii), "(FD_05)(DV_01)", 1) & "|"
          str1 = str1 & formatta2_(l10_sez_altezza_(ii), "(FD_05)(DV_01)", 1) & "|"

          'massimo fattore di sicurezza sull'asta per ogni tipo di verifica
          f10_cal_max_fs_in_asta(l31_ris_fspfd, fspfd, max_u1p, max_u2p, max_jj)
          f10_cal_max_fs_in_asta(l31_ris_fsins_fle, fskc0t, max_u1p, max_u2p, max_jj)
          f10_cal_max_fs_in_asta(l31_ris_fsins_tor, fsinftor, max_u1p, max_u2p, max_jj)
          f10_cal_max_fs_in_asta(l31_ris_fstau, fsklt, max_u1p, max_u2p, max_jj)
          str1 = str1 & formatta2_(fspfd, "(FD_05)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(fskc0t, "(FD_05)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(fsinftor, "(FD_05)(DV_03)(ZR_0)", 1) & "|"
          str1 = str1 & formatta2_(fsklt, "(FD_05)(DV_03)(ZR_0)", 1) & "|"
          'elaborazione di calcolo
          fspfd = massimo_(fspfd, fskc0t, fsinftor, fsklt)
          'Stampo in percentuale la sicurezza
          'Calcolo la percentuale
          fskc0t = Round(fspfd * 100, 1)
          'stampo la percentuale
          str1 = str1 & formatta2_(fskc0t, "(FD_07)(DV_00)(NP_1)", 1) & "|"
          If fspfd < 1.0001 Then
            str1 = str1 & "si|"
          Else
            str1 = str1 & "no|"
          End If
        End If
        ' For a non-rectangular section, str1 holds the "not implemented" line, so every member
        ' gets one summary row.
        fs.WriteLine((str1))

        'file grafico
        fgrafico.WriteLine(("ASTA " & l32_str3d.m3d_nomast(l31_ast_pun3D(ii))))
        ' Each member block gives its station count followed by one "station value" line per
        ' station. Non-checkable members still get a block, with zeros, so the block count matches
        ' the header.
        fgrafico.WriteLine((Str(l31_cas_nropro)))
        If jutile = 0 Then
          For kk = 0 To l31_cas_nropro - 1
            riga = Str(kk + 1) & " 0"
            fgrafico.WriteLine((riga))
          Next
        Else
          For kk = 0 To l31_cas_nropro - 1
            riga = Str(kk + 1)
            'limito la percentuale a 199.9, come la funzione min di excel.
            fspfd = Min(Round(f10_cal_max_fs_in_progre_totale(kk, -1, -1, -1) * 100, 1), 199.9)
            riga = riga + Str(fspfd)
            fgrafico.WriteLine((riga))
          Next
        End If
      Next ii

      '-------------------------------------------------------------------------------------------
      'chiudo i file della relazione e del grafico
      '-------------------------------------------------------------------------------------------
      fr.Close()
      fs.Close()
      fgrafico.Close()
      If fspfdmax < 1.0001 Then
        info_c.ForeColor = Color.DarkGreen
      Else
        info_c.ForeColor = Color.Red
      End If
      ' ww is set only for non-rectangular sections. It adds a warning to the status text without
      ' changing the pass colour.
      If ww = 1 Then
        info_c.Text &= vbCr & "Attenzione: alcune aste non sono verificabili."
      End If
    Catch ex As Exception
      ' Any exception inside the Try lands here, including ones raised by the calculation, and the
      ' message always names the full report file.
      MsgBox("Errore in scrittura del file " & filrelazione & vbCr & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
      ritorno = 0
      If fr IsNot Nothing Then
        fr.Close()
      End If
      If fs IsNot Nothing Then
        fs.Close()
      End If
      If fgrafico IsNot Nothing Then
        fgrafico.Close()
      End If
      Exit Sub
    End Try

  End Sub

End Class
