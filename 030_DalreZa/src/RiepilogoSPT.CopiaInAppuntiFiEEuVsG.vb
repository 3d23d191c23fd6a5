Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the friction-angle table as a string grid and passes it to
    ''' MideVan.AppAppunti.CSVCopia2. Row 0 holds the title, row 1 the column headers, and rows 2
    ''' onward one row per saved depth. The columns are depth, then N, then one column for each
    ''' enabled method in a fixed order, then the average.
    ''' </summary>
    Private Sub CopiaInAppuntiFi()
        Dim j As Integer
        Dim riga, colonna, cont As Integer
        Dim appo(,) As String

        ' With no saved results, a 1x1 grid holding only the message is copied and the method
        ' returns. None of the result arrays are read in that case.
        If gs_numris = 0 Then
            ReDim appo(0, 0)
            appo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(appo)
            Exit Sub
        End If

        ' determino le colonne ed allocco
        riga = gs_numris + 2
        ' riga is the number of saved depths plus the title row and the header row. colonna starts
        ' at 1 for the depth column, then gains one for the N column, one for each enabled method
        ' and one for the average.
        colonna = 1
        ' quota + varie prove
        colonna = colonna + 1
        ' These flags must be the same ones, in the same order, as the If blocks that later fill
        ' the method columns. A flag counted here but not filled below leaves "Media" under the
        ' wrong header. A flag filled but not counted writes past the array bounds and throws
        ' IndexOutOfRangeException.
        If gs_spt_fi_shifukrbs Then colonna = colonna + 1
        If gs_spt_fi_shifukjnr Then colonna = colonna + 1
        If gs_spt_fi_peckhan Then colonna = colonna + 1
        If gs_spt_fi_owaiwa Then colonna = colonna + 1
        If gs_spt_fi_sowers Then colonna = colonna + 1
        If gs_spt_fi_meyer1 Then colonna = colonna + 1
        If gs_spt_fi_meyer2 Then colonna = colonna + 1
        If gs_spt_fi_demello Then colonna = colonna + 1
        If gs_spt_fi_mitchel Then colonna = colonna + 1
        If gs_spt_fi_hatuch Then colonna = colonna + 1
        If gs_spt_fi_schmer75 Then colonna = colonna + 1
        If gs_spt_fi_schmer78 Then colonna = colonna + 1
        If gs_spt_fi_malcev Then colonna = colonna + 1
        ' media
        colonna = colonna + 1

        ' ReDim takes upper bounds, not lengths, hence the minus one. For example, 5 depths with 3
        ' enabled methods give riga 7 and colonna 6, so indices run 0..6 and 0..5.
        ReDim appo(riga - 1, colonna - 1)
        ' record "titolo"
        If gs_punpro = TipoProva.spt Then
            ' Only the spt and dp values of gs_punpro set the title text.
            appo(0, 0) = "Risultati" & Chr(32) & "Angolo di Attrito per la prova S.P.T. [gradi]"
        ElseIf gs_punpro = TipoProva.dp Then
            appo(0, 0) = "Risultati" & Chr(32) & "Angolo di Attrito per la prova D.P. [gradi]"
        End If
        ' The rest of the title row is set to empty strings, so every cell of row 0 holds text.
        For j = 1 To colonna - 1 'righe del titolo
            appo(0, j) = ""
        Next
        ' riempio la prima colonna con le profondità
        appo(1, 0) = "Quota [m]"
        ' Data row j shows gs_risz(j - 2). Every result array below is indexed the same way, so
        ' each must have at least gs_numris entries, aligned with gs_risz.
        For j = 2 To riga - 1
            appo(j, 0) = CStr(gs_risz(j - 2))
        Next
        ' n-punta
        Dim appoq, apponspt As Double
        ' Column 1 shows the blow count at each depth, and its header depends on the test type.
        cont = 1
        If gs_punpro = TipoProva.spt Then
            appo(1, cont) = "Nspt"
        Else
            appo(1, cont) = "Ndp"
        End If
        For j = 2 To riga - 1 'indice sulle quote salvate
            If gs_punpro = TipoProva.spt Then
                ' For SPT the count is the raw value at the depth times the total correction
                ' factor. It is written with one decimal via the N1 format, which also applies
                ' current-culture grouping.
                appo(j, cont) = String.Format("{0:N1}", ModuleSPT.CalcNSptQuota(gs_risz(j - 2)) * ModuleSPT.CorrezioneSptTotale(gs_risz(j - 2)))
            Else
                ' For DP, appoq is read right after the call, so the call must fill it. apponspt
                ' is filled too but is not shown in this table.
                ModuleDP.CalcNdpQuota(gs_risz(j - 2), appoq, apponspt)
                appo(j, cont) = String.Format("{0:N1}", appoq)
            End If
        Next

        ' cont is the next free column. Each enabled method writes its header and values at cont
        ' and then advances it. With only the first and third methods enabled, they land in
        ' columns 2 and 3, and cont ends at 4, which equals colonna - 1.
        cont = 2
        If gs_spt_fi_shifukrbs Then
            appo(1, cont) = "Shioi & Fukuni RBS"
            For j = 2 To riga - 1
                ' Method values go through CStr with the current culture and no fixed decimal
                ' count, unlike the N column.
                appo(j, cont) = CStr(gs_risspt_fi_shifukrbs(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_shifukjnr Then
            appo(1, cont) = "Shioi & Fukuni JNR"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_shifukjnr(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_peckhan Then
            appo(1, cont) = "Peck, Hansen & Thorburn"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_peckhan(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_owaiwa Then
            appo(1, cont) = "Owasaki & Iwasaki"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_owaiwa(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_sowers Then
            appo(1, cont) = "Sowers"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_sowers(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_meyer1 Then
            appo(1, cont) = "Meyerhof (<5% limo)"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_meyer1(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_meyer2 Then
            appo(1, cont) = "Meyerhof (>5% limo)"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_meyer2(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_demello Then
            appo(1, cont) = "De Mello"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_demello(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_mitchel Then
            appo(1, cont) = "Mitchell"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_mitchel(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_hatuch Then
            appo(1, cont) = "Hatanaka & Uchida"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_hatuch(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_schmer75 Then
            appo(1, cont) = "Schmertmann 1975"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_schmer75(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_schmer78 Then
            appo(1, cont) = "Schmertmann 1978"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_schmer78(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_fi_malcev Then
            appo(1, cont) = "Malcev"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_fi_malcev(j - 2))
            Next
            cont = cont + 1
        End If
        ' media
        appo(1, cont) = "Media"
        ' After the method blocks, cont points at the last column, colonna - 1, which holds the
        ' stored average for each depth.
        For j = 2 To riga - 1
            appo(j, cont) = CStr(gs_risspt_fi_medio(j - 2))
        Next
        ' The grid is handed over only after it is fully built.
        MideVan.AppAppunti.CSVCopia2(appo)
    End Sub

    ''' <summary>
    ''' Builds the elastic-modulus table with the same row and column layout as the friction-angle
    ''' table. The method columns and the average column come from the elastic-modulus results. Two
    ''' of the methods keep a minimum and maximum per depth instead of a single value.
    ''' </summary>
    Private Sub CopiaInAppuntiE()
        Dim j As Integer
        Dim riga, colonna, cont As Integer
        Dim appo(,) As String

        ' With no saved results, only the message cell is copied.
        If gs_numris = 0 Then
            ReDim appo(0, 0)
            appo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(appo)
            Exit Sub
        End If

        ' determino le colonne ed allocco
        riga = gs_numris + 2
        colonna = 1
        ' quota + varie prove
        colonna = colonna + 1
        ' There are eight possible method columns here. The order of these checks must match the
        ' order of the fill blocks below.
        If gs_spt_e_stroud Then colonna = colonna + 1
        If gs_spt_e_burbur Then colonna = colonna + 1
        If gs_spt_e_jamiol Then colonna = colonna + 1
        If gs_spt_e_tornag Then colonna = colonna + 1
        If gs_spt_e_schmer Then colonna = colonna + 1
        If gs_spt_e_dapoll Then colonna = colonna + 1
        If gs_spt_e_scmenz Then colonna = colonna + 1
        If gs_spt_e_webb Then colonna = colonna + 1
        ' media
        colonna = colonna + 1

        ReDim appo(riga - 1, colonna - 1)
        ' record "titolo"
        If gs_punpro = TipoProva.spt Then
            ' umis_tens_scritta is appended to the title text, so the unit shown follows whatever
            ' that shared value holds when the copy runs.
            appo(0, 0) = "Risultati Modulo Elastico per la prova S.P.T." & Chr(32) & umis_tens_scritta
        ElseIf gs_punpro = TipoProva.dp Then
            appo(0, 0) = "Risultati Modulo Elastico per la prova D.P." & Chr(32) & umis_tens_scritta
        End If
        For j = 1 To colonna - 1 'righe del titolo
            appo(0, j) = ""
        Next
        ' riempio la prima colonna con le profondità
        appo(1, 0) = "Quota [m]"
        For j = 2 To riga - 1
            appo(j, 0) = CStr(gs_risz(j - 2))
        Next
        ' n-punta
        Dim appoq, apponspt As Double
        cont = 1
        If gs_punpro = TipoProva.spt Then
            appo(1, cont) = "Nspt"
        Else
            appo(1, cont) = "Ndp"
        End If
        For j = 2 To riga - 1 'indice sulle quote salvate
            If gs_punpro = TipoProva.spt Then
                ' This is the same N column as in the other tables: the corrected SPT count or the
                ' DP count, with one decimal.
                appo(j, cont) = String.Format("{0:N1}", ModuleSPT.CalcNSptQuota(gs_risz(j - 2)) * ModuleSPT.CorrezioneSptTotale(gs_risz(j - 2)))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(j - 2), appoq, apponspt)
                appo(j, cont) = String.Format("{0:N1}", appoq)
            End If
        Next

        ' Method columns again start at index 2, right after depth and N.
        cont = 2
        If gs_spt_e_stroud Then
            appo(1, cont) = "Stroud"
            For j = 2 To riga - 1
                ' When the minimum and maximum differ, the cell shows a range. For example, 10 and
                ' 15 give "da 10 a 15", while 12 and 12 give just "12".
                If gs_risspt_emin_stroud(j - 2) <> gs_risspt_emax_stroud(j - 2) Then
                    appo(j, cont) = "da " & CStr(gs_risspt_emin_stroud(j - 2)) & " a " & CStr(gs_risspt_emax_stroud(j - 2))
                Else
                    appo(j, cont) = CStr(gs_risspt_emin_stroud(j - 2))
                End If
            Next
            cont = cont + 1
        End If
        If gs_spt_e_burbur Then
            appo(1, cont) = "Burland & Burbidge"
            For j = 2 To riga - 1
                ' Burland & Burbidge uses the same min/max rule as Stroud.
                If gs_risspt_emin_burbur(j - 2) <> gs_risspt_emax_burbur(j - 2) Then
                    appo(j, cont) = "da " & CStr(gs_risspt_emin_burbur(j - 2)) & " a " & CStr(gs_risspt_emax_burbur(j - 2))
                Else
                    appo(j, cont) = CStr(gs_risspt_emin_burbur(j - 2))
                End If
            Next
            cont = cont + 1
        End If
        If gs_spt_e_jamiol Then
            appo(1, cont) = "Jamiolkowski"
            For j = 2 To riga - 1
                ' The remaining methods store a single value per depth.
                appo(j, cont) = CStr(gs_risspt_e_jamiol(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_e_tornag Then
            appo(1, cont) = "Tornaghi"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_e_tornag(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_e_schmer Then
            appo(1, cont) = "Schmertmann"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_e_schmer(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_e_dapoll Then
            appo(1, cont) = "D'Apollonia"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_e_dapoll(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_e_scmenz Then
            appo(1, cont) = "Schultze & Menzebach"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_e_scmenz(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_e_webb Then
            appo(1, cont) = "Webb"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_e_webb(j - 2))
            Next
            cont = cont + 1
        End If
        ' media
        appo(1, cont) = "Media"
        ' The average column sits at cont, which after all the enabled blocks equals colonna - 1.
        For j = 2 To riga - 1
            appo(j, cont) = CStr(gs_risspt_e_medio(j - 2))
        Next
        ' The finished grid is passed to CSVCopia2, just as for the other tables.
        MideVan.AppAppunti.CSVCopia2(appo)
    End Sub

    ''' <summary>
    ''' Builds the undrained elastic-modulus table. It has the same title, depth and N layout, but
    ''' at most one method column and no average column.
    ''' </summary>
    Private Sub CopiaInAppuntiEu()
        Dim j As Integer
        Dim riga, colonna, cont As Integer
        Dim appo(,) As String

        If gs_numris = 0 Then
            ReDim appo(0, 0)
            appo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(appo)
            Exit Sub
        End If

        ' determino le colonne ed allocco
        riga = gs_numris + 2
        colonna = 1
        ' quota + varie prove
        colonna = colonna + 1
        ' colonna ends as 2, or as 3 when Stroud is enabled. Nothing is added for an average here.
        If gs_spt_eu_stroud Then colonna = colonna + 1

        ReDim appo(riga - 1, colonna - 1)
        ' record "titolo"
        If gs_punpro = TipoProva.spt Then
            appo(0, 0) = "Risultati Modulo Elastico non drenato per la prova S.P.T." & Chr(32) & umis_tens_scritta
        ElseIf gs_punpro = TipoProva.dp Then
            appo(0, 0) = "Risultati Modulo Elastico non drenato per la prova D.P." & Chr(32) & umis_tens_scritta
        End If
        For j = 1 To colonna - 1 'righe del titolo
            appo(0, j) = ""
        Next
        ' riempio la prima colonna con le profondità
        appo(1, 0) = "Quota [m]"
        For j = 2 To riga - 1
            appo(j, 0) = CStr(gs_risz(j - 2))
        Next
        ' n-punta
        Dim appoq, apponspt As Double
        cont = 1
        If gs_punpro = TipoProva.spt Then
            appo(1, cont) = "Nspt"
        Else
            appo(1, cont) = "Ndp"
        End If
        For j = 2 To riga - 1 'indice sulle quote salvate
            If gs_punpro = TipoProva.spt Then
                appo(j, cont) = String.Format("{0:N1}", ModuleSPT.CalcNSptQuota(gs_risz(j - 2)) * ModuleSPT.CorrezioneSptTotale(gs_risz(j - 2)))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(j - 2), appoq, apponspt)
                appo(j, cont) = String.Format("{0:N1}", appoq)
            End If
        Next

        cont = 2
        ' When Stroud is disabled, the grid holds only the depth and N columns.
        If gs_spt_eu_stroud Then
            appo(1, cont) = "Stroud"
            For j = 2 To riga - 1
                ' Stroud follows the min/max rule: a "da ... a ..." range when the values differ,
                ' otherwise a single value.
                If gs_risspt_eumin_stroud(j - 2) <> gs_risspt_eumax_stroud(j - 2) Then
                    appo(j, cont) = "da " & CStr(gs_risspt_eumin_stroud(j - 2)) & " a " & CStr(gs_risspt_eumax_stroud(j - 2))
                Else
                    appo(j, cont) = CStr(gs_risspt_eumin_stroud(j - 2))
                End If
            Next
            cont = cont + 1
        End If
        ' Hands over the grid, which holds two or three columns.
        MideVan.AppAppunti.CSVCopia2(appo)
    End Sub

    ''' <summary>
    ''' Builds the shear-wave velocity table with the same title, header and depth layout. It adds
    ''' up to two method columns and an average column.
    ''' </summary>
    Private Sub CopiaInAppuntiVs2()
        Dim j As Integer
        Dim riga, colonna, cont As Integer
        Dim appo(,) As String

        If gs_numris = 0 Then
            ReDim appo(0, 0)
            appo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(appo)
            Exit Sub
        End If

        ' determino le colonne ed allocco
        riga = gs_numris + 2
        colonna = 1
        ' quota + varie prove
        colonna = colonna + 1
        ' With both methods enabled, the table has five columns: depth, N, two methods and the
        ' average.
        If gs_spt_vs_ohtgot Then colonna = colonna + 1
        If gs_spt_vs_yosmot Then colonna = colonna + 1
        ' media
        colonna = colonna + 1

        ReDim appo(riga - 1, colonna - 1)
        ' record "titolo"
        If gs_punpro = TipoProva.spt Then
            ' This title test uses Else rather than ElseIf, so any test type other than spt gets
            ' the D.P. title.
            appo(0, 0) = "Risultati" & Chr(32) & "Velocità onde di taglio per la prova S.P.T. [MPa]"
        Else
            appo(0, 0) = "Risultati" & Chr(32) & "Velocità onde di taglio per la prova D.P. [MPa]"
        End If
        For j = 1 To colonna - 1 'righe del titolo
            appo(0, j) = ""
        Next
        ' riempio la prima colonna con le profondità
        appo(1, 0) = "Quota [m]"
        For j = 2 To riga - 1
            appo(j, 0) = CStr(gs_risz(j - 2))
        Next
        ' n-punta
        Dim appoq, apponspt As Double
        cont = 1
        If gs_punpro = TipoProva.spt Then
            appo(1, cont) = "Nspt"
        Else
            appo(1, cont) = "Ndp"
        End If
        ' The N column is computed the same way as in the other tables.
        For j = 2 To riga - 1 'indice sulle quote salvate
            If gs_punpro = TipoProva.spt Then
                appo(j, cont) = String.Format("{0:N1}", ModuleSPT.CalcNSptQuota(gs_risz(j - 2)) * ModuleSPT.CorrezioneSptTotale(gs_risz(j - 2)))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(j - 2), appoq, apponspt)
                appo(j, cont) = String.Format("{0:N1}", appoq)
            End If
        Next

        ' The Ohta e Goto column comes before the Yoshida e Motonori column, matching the counting
        ' order above.
        cont = 2
        If gs_spt_vs_ohtgot Then
            appo(1, cont) = "Ohta e Goto"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_vs_ohtgot(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_vs_yosmot Then
            appo(1, cont) = "Yoshida e Motonori"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_vs_yosmot(j - 2))
            Next
            cont = cont + 1
        End If
        ' media
        appo(1, cont) = "Media"
        ' cont now equals colonna - 1, the average column.
        For j = 2 To riga - 1
            appo(j, cont) = CStr(gs_risspt_vs_medio(j - 2))
        Next
        ' The grid is copied out only after every cell has been set.
        MideVan.AppAppunti.CSVCopia2(appo)
    End Sub

    ''' <summary>
    ''' Builds the shear-modulus table: a title, depth and N, up to three method columns, and the
    ''' average. It uses the same row indexing from gs_risz as the other tables.
    ''' </summary>
    Private Sub CopiaInAppuntiG()
        Dim j As Integer
        Dim riga, colonna, cont As Integer
        Dim appo(,) As String

        ' With no saved results, only the message cell is copied.
        If gs_numris = 0 Then
            ReDim appo(0, 0)
            appo(0, 0) = "Calcoli non eseguiti."
            MideVan.AppAppunti.CSVCopia2(appo)
            Exit Sub
        End If

        ' determino le colonne ed allocco
        riga = gs_numris + 2
        colonna = 1
        ' quota + varie prove
        colonna = colonna + 1
        ' These three checks must match, in order, the three fill blocks below.
        If gs_spt_g_othagoto Then colonna = colonna + 1
        If gs_spt_g_ohsaiwas Then colonna = colonna + 1
        If gs_spt_g_crespvan Then colonna = colonna + 1
        ' media
        colonna = colonna + 1

        ReDim appo(riga - 1, colonna - 1)
        ' record "titolo"
        If gs_punpro = TipoProva.spt Then
            ' The title carries the unit text from umis_tens_scritta, as in the elastic-modulus
            ' tables.
            appo(0, 0) = "Risultati Modulo di Taglio per la prova S.P.T." & Chr(32) & umis_tens_scritta
        ElseIf gs_punpro = TipoProva.dp Then
            appo(0, 0) = "Risultati Modulo di Taglio per la prova D.P." & Chr(32) & umis_tens_scritta
        End If
        For j = 1 To colonna - 1 'righe del titolo
            appo(0, j) = ""
        Next
        ' riempio la prima colonna con le profondità
        appo(1, 0) = "Quota [m]"
        For j = 2 To riga - 1
            appo(j, 0) = CStr(gs_risz(j - 2))
        Next
        ' n-punta
        Dim appoq, apponspt As Double
        cont = 1
        If gs_punpro = TipoProva.spt Then
            appo(1, cont) = "Nspt"
        Else
            appo(1, cont) = "Ndp"
        End If
        ' Each data row shows the N value for the depth in that row's first column.
        For j = 2 To riga - 1 'indice sulle quote salvate
            If gs_punpro = TipoProva.spt Then
                appo(j, cont) = String.Format("{0:N1}", ModuleSPT.CalcNSptQuota(gs_risz(j - 2)) * ModuleSPT.CorrezioneSptTotale(gs_risz(j - 2)))
            Else
                ModuleDP.CalcNdpQuota(gs_risz(j - 2), appoq, apponspt)
                appo(j, cont) = String.Format("{0:N1}", appoq)
            End If
        Next

        ' Each enabled method takes the next free column starting at 2. With only Crespellani &
        ' Vannucchi enabled, it lands in column 2 and the average lands in column 3.
        cont = 2
        If gs_spt_g_othagoto Then
            appo(1, cont) = "Otha & Goto"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_g_othagoto(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_g_ohsaiwas Then
            appo(1, cont) = "Ohsaki & Iwasaki"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_g_ohsaiwas(j - 2))
            Next
            cont = cont + 1
        End If
        If gs_spt_g_crespvan Then
            appo(1, cont) = "Crespellani & Vannucchi"
            For j = 2 To riga - 1
                appo(j, cont) = CStr(gs_risspt_g_crespvan(j - 2))
            Next
            cont = cont + 1
        End If
        ' media
        appo(1, cont) = "Media"
        ' The average values are written to the last column for every depth row.
        For j = 2 To riga - 1
            appo(j, cont) = CStr(gs_risspt_g_medio(j - 2))
        Next
        ' Passes the completed grid to CSVCopia2.
        MideVan.AppAppunti.CSVCopia2(appo)
    End Sub

End Class
