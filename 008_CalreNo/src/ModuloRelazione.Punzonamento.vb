' Writes the punching-shear section of the report for the footings, as a heading, an optional note
' and one results table. The method first counts the footings whose socket is of type rastremato
' and collects their numbers. If the extra-resistance options apply, it writes a note listing
' them. It then builds one table, either the DM layout or the EC/NTC layout, from the PL9_ver
' results, one row per footing. Paragraphs, table, rows and cells are all built through the shared
' references rpar, rtab, rtri and rtce, which are reassigned at each step, so the order of the
' calls decides where each element lands.
Imports CalreNo.Strutture
Partial Module ModuloRelazione

    ''' <summary>
    ''' Takes the report rl that every paragraph, title and table is created against. It returns
    ''' nothing, reads only global results and flags, and changes only the report content and the
    ''' shared builder references.
    ''' </summary>
    Public Sub Cap8_1_1(ByVal rl As MideVan.RelRelazione)

        ' Blank paragraph that spaces this section from whatever precedes it in rl.
        rpar = New MideVan.RelEParagrafo(rl)
        rpar.Inserisci(" ")

        ' i serves both as the loop index and as the footing index into the PL1_/PL9_ arrays, and
        ' num_punz_rast counts the tapered-socket footings.
        Dim i, num_punz_rast As Integer

        Dim vet_plt_ris_agg As MideVan.SdaVetInteri

        ' StileT10 (character height 8) is the small font for the units row and the table caption.
        ' StileTc is the default text style, StileTce shows a failing safety factor in red, and
        ' StileTvi shows a passing or not-needed result in green.
        Dim StileT10 As New MideVan.RelStileTes
        StileT10.CarAltezza = 8
        Dim StileTc, StileTce, StileTvi As MideVan.RelStileTes
        StileTc = New MideVan.RelStileTes
        StileTce = New MideVan.RelStileTes
        StileTce.CarColore = Color.Red
        StileTvi = New MideVan.RelStileTes
        StileTvi.CarColore = Color.Green

        ' Level-2 heading, created before the note and the table so it appears above both.
        rtit = New MideVan.RelETitolo("- Verifica a Punzonamento Plinto.", 2, rl)

        rpar = New MideVan.RelEParagrafo(rl)
        rpar.Inserisci(" ")

        ' Counts the footings whose socket type is rastremato and stores their 1-based numbers.
        ' For example, with 5 footings where indices 1 and 3 are tapered, num_punz_rast = 2 and
        ' the list holds 2 and 4.
        num_punz_rast = 0
        vet_plt_ris_agg = New MideVan.SdaVetInteri
        For i = 0 To PL1_n_plinti - 1
            If PL1_tipo_bicch(i) = tipo_bicch.rastremato Then
                num_punz_rast = num_punz_rast + 1
                vet_plt_ris_agg.Aggiungi(i + 1)
            End If
        Next
        ' The loop already adds numbers in ascending order, and the sort keeps the list ordered
        ' for the note however it was filled.
        vet_plt_ris_agg.Ordina()

        ' Same flag set as the per-row test in the DM table, except that it uses the tapered
        ' count. This keeps the note and the parenthesised values in the "Resist cls" column
        ' appearing together. PL5_DM_ok is part of the condition, so the note never precedes an
        ' EC/NTC table.
        If num_punz_rast > 0 And PL11_BicchResAgg And PL5_DM_ok And PL4_DM_SLU_ok Then
            Dim momstr As String = ""

            rpar = New MideVan.RelEParagrafo(rl)
            rpar.Inserisci("NB.: è stata attivata la verifica a PUNZONAMENTO dei bicchieri secondo la CNR 10025/84 - 2.1.1.3 con la quale si ha una resistenza aggiuntiva dovuta all'attrito con le pareti del pozzetto.")
            rpar = New MideVan.RelEParagrafo(rl)
            rpar.Inserisci("I parametri scelti per la resistenza aggiuntiva sono :")
            rpar = New MideVan.RelEParagrafo(rl)
            ' Reports whether fctd,j follows the socket concrete or uses the manual value
            ' PL11_BicchResAgg_fctdMan_val, which is printed with the default ToString.
            If Not PL11_BicchResAgg_fctdMan Then
                rpar.Inserisci("- fctd,j : come il cls del bicchiere")
            Else
                rpar.Inserisci("- fctd,j : impostato manualmente, con valore = " + PL11_BicchResAgg_fctdMan_val.ToString)
            End If
            rpar = New MideVan.RelEParagrafo(rl)
            ' PL11_BicchResAgg_Up chooses the wording for how Us was taken: the whole perimeter or
            ' the minimum side.
            If PL11_BicchResAgg_Up Then
                rpar.Inserisci("- Us : imposto come perimetro intero")
            Else
                rpar.Inserisci("- Us : imposto come lato minimo")
            End If
            rpar = New MideVan.RelEParagrafo(rl)
            rpar.Inserisci("Verrà indicata in tabella tra parentesi, di fianco al valore finale, la quota a parte di resistenza del cls dovuta a questa modifica.")
            rpar = New MideVan.RelEParagrafo(rl)
            ' Joins the collected footing numbers with ", ", giving for example "2, 4".
            rpar.Inserisci("I punti maglia verificati a punzonamento in tale modo sono : " + vet_plt_ris_agg.ToString(", ") + ".")

            rpar = New MideVan.RelEParagrafo(rl)
            rpar.Inserisci(" ")
        End If


        ' The DM layout takes precedence. The EC/NTC layout is used only when DM is off and either
        ' EC or NTC is on. With none of them set, the section holds only the heading and spacing.
        If PL5_DM_ok Then

            ' DM layout: 8 columns. The first header row holds the quantity names and RigaInf =
            ' False, so it merges visually with the units row below. Each cell is styled right
            ' after its text is inserted.
            rtab = New MideVan.RelETabella(rl)

            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("punto ", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("caso-", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("l cr.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Area cr.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Perim cr.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Resist cls", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Forza agente", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("FS", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray

            ' Second header row with the units for the same 8 columns. RigaSup = False removes the
            ' line between the two header rows. The last cell is blank because FS has no unit.
            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("maglia", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("sest.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[cm]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[cmq]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[cm]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[daN]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[daN]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci(" ", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray

            ' One data row per footing, numbered i + 1, matching the numbers listed in the note.
            For i = 0 To PL1_n_plinti - 1
                rtri = New MideVan.RelTabRiga(rtab)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci("" & (i + 1).ToString, StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                ' punz_ic and punz_is are shown 1-based as "case - sextant". For example, stored 0
                ' and 2 print as "1 - 3".
                rtce.Inserisci(String.Format("{0} - {1}", PL9_ver(i).punz_ic + 1, PL9_ver(i).punz_is + 1), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                ' N1 and N0 format with the current culture's group and decimal separators. For
                ' example, 1234.56 prints as "1,234.6" with N1 under an English culture.
                rtce.Inserisci(String.Format("{0:N1}", PL9_ver(i).punz_l), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_Acri), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_Pcri), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_dm_Fcls), StileTc)
                ' For a tapered footing with the extra-resistance options on, appends the rounded
                ' PL11_BicchResAgg_val(i) in parentheses inside the same "Resist cls" cell.
                ' Math.Round uses banker's rounding, so 12.5 gives "12".
                If PL1_tipo_bicch(i) = tipo_bicch.rastremato And PL11_BicchResAgg And PL5_DM_ok And PL4_DM_SLU_ok Then
                    rtce.Inserisci(" (" + Math.Round(PL11_BicchResAgg_val(i)).ToString + ")", StileTc)
                End If
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_dm_Fpunz), StileTc)
                ' Builds the FS text only for non-negative values. Values above 100 show as
                ' ">100". Others are rounded to one decimal, so 1.26 gives "1.3".
                Dim strfs As String = String.Empty
                If PL9_ver(i).punz_dm_fs >= 0 Then
                    If PL9_ver(i).punz_dm_fs > 100 Then
                        strfs = ">100"
                    Else
                        strfs = Math.Round(PL9_ver(i).punz_dm_fs, 1).ToString
                    End If
                End If
                rtce = New MideVan.RelTabCella(rtri)
                ' A negative punz_dm_fs means no check was needed and prints "verif. non
                ' necessaria" in green. Below 1 the value prints in red (for example 0.84 gives
                ' "0.8"). From 1 upward it prints in green.
                If PL9_ver(i).punz_dm_fs >= 0 Then
                    If PL9_ver(i).punz_dm_fs < 1 Then
                        rtce.Inserisci(strfs, StileTce)
                    Else
                        rtce.Inserisci(strfs, StileTvi)
                    End If
                Else
                    rtce.Inserisci(String.Format("verif. non necessaria"), StileTvi)
                End If
            Next

            ' Spacer row whose one cell spans all 8 columns. The bottom, right and left borders
            ' are removed, leaving only the top line that closes the table.
            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.IntervalloColonne = 8
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.RigaDes = False
            rtce.Stile.RigaSin = False

            ' Caption row, also spanning 8 columns, in the small font and without bottom or side
            ' borders.
            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.IntervalloColonne = 8
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.RigaDes = False
            rtce.Stile.RigaSin = False
            rtce.Inserisci("verifica punzonamento", StileT10)

        ElseIf PL5_EC_ok Or PL5_NTC_ok Then

            rtab = New MideVan.RelETabella(rl)

            ' First header row. As in the DM layout, RigaInf = False joins it to the units row.
            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("punto", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("caso-", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("l cr.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("beta", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Area cr.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Perim cr.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Vpd", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("Vpu", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("FS", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray

            ' Units row for the 9 columns. The beta column shows "." because beta has no unit.
            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("maglia", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("sest.", StileTc)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[cm]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci(".", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[cmq]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[cm]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[daN]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci("[daN]", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray
            rtce = New MideVan.RelTabCella(rtri)
            rtce.Inserisci(" ", StileT10)
            rtce.StileCrea()
            rtce.Stile.RigaSup = False
            rtce.Stile.Allineamento = MideVan.RelStileCel.RelAllCella.VCentroHSinistra
            rtce.Stile.SfoColore = Color.LightGray

            ' One data row per footing, in the same order and numbering as the DM layout.
            For i = 0 To PL1_n_plinti - 1
                rtri = New MideVan.RelTabRiga(rtab)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci("" & (i + 1).ToString, StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0} - {1}", PL9_ver(i).punz_ic + 1, PL9_ver(i).punz_is + 1), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N1}", PL9_ver(i).punz_l), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                ' beta is printed with two decimals because it enters the FS computed below as a
                ' multiplier.
                rtce.Inserisci(String.Format("{0:N2}", PL9_ver(i).punz_ec_beta), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_Acri), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_Pcri), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_ec_Vpd), StileTc)
                rtce = New MideVan.RelTabCella(rtri)
                rtce.Inserisci(String.Format("{0:N0}", PL9_ver(i).punz_ec_Vpu), StileTc)
                ' FS is computed here instead of being read from PL9_ver: Vpu / (beta × Vpd). For
                ' example, Vpu = 12000, beta = 1.15 and Vpd = 8000 give 12000 / 9200 ≈ 1.30.
                ' Double division never throws: a zero denominator gives ±Infinity (+Infinity
                ' prints ">100"), and 0/0 gives NaN.
                Dim calcfs As Double = PL9_ver(i).punz_ec_Vpu / (PL9_ver(i).punz_ec_beta * PL9_ver(i).punz_ec_Vpd)
                rtce = New MideVan.RelTabCella(rtri)
                Dim strfs As String
                ' Same text rules as the DM FS: above 100 shows ">100", otherwise one decimal. The
                ' text is built before the sign test, and a negative value leaves it unused.
                If calcfs > 100 Then
                    strfs = ">100"
                Else
                    strfs = Math.Round(calcfs, 1).ToString
                End If
                ' Colour follows the stored punz_ec_ok flag, not calcfs < 1: red when the flag is
                ' False, green otherwise. A negative calcfs, or NaN (which fails every
                ' comparison), prints "verif. non necessaria".
                If calcfs >= 0 Then
                    If PL9_ver(i).punz_ec_ok = False Then
                        rtce.Inserisci(strfs, StileTce)
                    Else
                        rtce.Inserisci(strfs, StileTvi)
                    End If
                Else
                    rtce.Inserisci(String.Format("verif. non necessaria"), StileTvi)
                End If
            Next

            ' Spacer row spanning the 9 columns, with only its top border kept to close the table.
            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.IntervalloColonne = 9
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.RigaDes = False
            rtce.Stile.RigaSin = False

            ' Caption row spanning the 9 columns, in the small font.
            rtri = New MideVan.RelTabRiga(rtab)
            rtce = New MideVan.RelTabCella(rtri)
            rtce.IntervalloColonne = 9
            rtce.StileCrea()
            rtce.Stile.RigaInf = False
            rtce.Stile.RigaDes = False
            rtce.Stile.RigaSin = False
            rtce.Inserisci(" verifica punzonamento", StileT10)

        End If

    End Sub

End Module
