' Writes the load-cases chapter of a report through the MideVan report objects: a heading, a
' spacer paragraph, then a two-column table. Each load case gets one row, whose left cell holds
' its name, type, description and load factors and whose right cell lists every enabled load with
' its factor for that case. The method reads many shared module-level arrays and flags (the CAS1_
' case data and the CAR1_ load data), so these must be filled and sized consistently before it
' runs. Every label is passed in Italian and English together with lc to lin_txt_.
Imports MideVan.RelStileTes.RelAllTesto
Imports MideVan.RelStileCel.RelVerCella
Imports MideVan.RelStileCel.RelAllCella
Imports MideVan.RelStileCel.RelRiePag
Imports MideVan.RelStileAla.RelDirezione
Imports MideVan.RelEPagina.RelOrientamento
Imports MideVan
Imports MideVan.RelSezione.RelTipoSez
Imports System.io
Imports IS_Geotecnica.Geostrutture

Imports System.Reflection

Namespace TorreVik
Partial Module Relazione
    ''' <summary>
    ''' rl is the report that each new element attaches to through its constructor; lc is passed
    ''' only to lin_txt_ to pick label text.
    ''' </summary>
    Public Sub Cap_CasiCarico(ByVal rl As MideVan.RelRelazione, ByVal lc As String)
        Dim stile_tabella As MideVan.RelStileTes
        stile_tabella = New MideVan.RelStileTes
        stile_tabella.CarAltezza = 8
        Dim stileC As MideVan.RelStileTes
        stileC = New MideVan.RelStileTes
        Dim stile_casigrass As MideVan.RelStileTes
        stile_casigrass = New MideVan.RelStileTes
        stile_casigrass.Grassetto = True
        Dim rig As MideVan.RelTabRiga
        Dim cel As MideVan.RelTabCella
        Dim par As MideVan.RelEParagrafo

        Dim tit As MideVan.RelETitolo
        tit = New MideVan.RelETitolo(lin_txt_("- Casi di Carico", "- Load Cases", lc), 2, rl)
        par = New MideVan.RelEParagrafo(rl)
        ' Inserts a paragraph holding a single space between the heading and the table.
        par.Inserisci(" ")
        Dim tab As MideVan.RelETabella
        tab = New MideVan.RelETabella(rl)
        ' The header row has two light-gray cells with bold labels, which fixes the table at two
        ' columns for the rows below.
        rig = New MideVan.RelTabRiga(tab)
        cel = New MideVan.RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci(lin_txt_("caso", "case", lc), stile_casigrass)
        cel = New MideVan.RelTabCella(rig)
        cel.StileCrea()
        cel.Stile.SfoColore = Drawing.Color.LightGray
        cel.Inserisci(lin_txt_("coefficienti per i carichi", "loading factors", lc), stile_casigrass)

        ' One row per load case; when CAS1_num is 0 the table holds only the header and the two
        ' closing rows.
        For i = 0 To CAS1_num - 1
            rig = New MideVan.RelTabRiga(tab)
            cel = New MideVan.RelTabCella(rig)
            cel.StileCrea()
            cel.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
            ' The left cell is centred and stacks name with type, description and factors, each
            ' put on its own line by ACapo.
            cel.Inserisci(CAS1_nome(i) & " (" & CAS1_tipo(i).ToString & ")", stileC)
            cel.ACapo()
            cel.Inserisci(lin_txt_("descr. = ", "descr. = ", lc) & CAS1_desc(i), stileC)
            cel.ACapo()
            ' The five factors for case i are joined into one line, each followed by its label,
            ' using the default ToString formatting of each value.
            cel.Inserisci(lin_txt_("coeff. = ", "factor = ", lc) & CAS1_cM_pp(i).ToString & lin_txt_("(pp.), ", "(sw.), ", lc) & CAS1_cM_terM(i).ToString & lin_txt_("(ter.m.), ", "(soil m.),", lc) & CAS1_cM_fldM(i).ToString & lin_txt_("(fld.m.)", "(wat.m.)", lc) & CAS1_cM_terC(i).ToString & lin_txt_("(ter.cs.), ", "(soil cs.)", lc) & CAS1_cM_fldC(i).ToString & lin_txt_("(fld.cs.)", "(wat.cs.)", lc), stileC)
            ' The right cell of the row receives the load list built below.
            cel = New MideVan.RelTabCella(rig)


            ' ncar counts enabled loads only to choose between the placeholder text and the list;
            ' for example two of the first kind, one of the second, and two of the three single
            ' entries give 2 + 1 + 2 = 5.
            Dim ncar As Integer = 0
            If CAR1_Tnas_si Then ncar += CAR1_Tnas_num
            If CAR1_Tpun_si Then ncar += CAR1_Tpun_num
            If CAR1_Snas_si Then ncar += CAR1_Snas_num
            If CAR1_Spun_si Then ncar += CAR1_Spun_num
            If CAR1_Tst_si Then
                If CAR1_Tst_1_si Then ncar += 1
                If CAR1_Tst_2_si Then ncar += 1
                If CAR1_Tst_3_si Then ncar += 1
            End If
            If ncar = 0 Then
                cel.Inserisci("nessun carico", stileC)
            Else
                ' ci counts entries already written in this cell, so each group's loop can start
                ' at ci and recover zero-based array indices as j - ci while its numbering
                ' restarts at 1.
                Dim ci As Integer = 0
                If CAR1_Tnas_si Then
                    For j = ci To CAR1_Tnas_num - 1
                        Dim st As String = ""
                        st = lin_txt_("Car.Nas.(ter) --- ", "Loa.Lin.(soil) --- ", lc) & j + 1 & ") " & CAR1_Tnas_desc(j - ci) & vbTab
                        ' With the seismic flag set for case i, the brackets show the ordinary and
                        ' seismic factors, such as [1.50;1.00]; otherwise the second value is a
                        ' dash. N2 gives two decimals with the current culture's separators.
                        If CAS1_Ssm_SI(i) = True Then
                            st += " [" & String.Format("{0:N2}", CAS1_C_ter_nas(i, j - ci)) & ";" & String.Format("{0:N2}", CAS1_C_ter_nas_sism(i, j - ci)) & "]"
                        Else
                            st += " [" & String.Format("{0:N2}", CAS1_C_ter_nas(i, j - ci)) & "; - ]"
                        End If
                        cel.Inserisci(st, stileC)
                        If j < CAR1_Tnas_num Then cel.ACapo()
                    Next
                    ci += CAR1_Tnas_num
                End If
                If CAR1_Tpun_si Then
                    ' For ci = 2 and three entries, j runs 2, 3, 4, reading indices 0, 1, 2 and
                    ' numbering them 1) to 3).
                    For j = ci To ci + CAR1_Tpun_num - 1
                        Dim st As String = ""
                        st = lin_txt_("Car.Pun.(ter) --- ", "Loa.Conc.(soil) --- ", lc) & j - ci + 1 & ") " & CAR1_Tpun_desc(j - ci) & vbTab
                        If CAS1_Ssm_SI(i) = True Then
                            st += " [" & String.Format("{0:N2}", CAS1_C_ter_pun(i, j - ci)) & ";" & String.Format("{0:N2}", CAS1_C_ter_pun_sism(i, j - ci)) & "]"
                        Else
                            st += " [" & String.Format("{0:N2}", CAS1_C_ter_pun(i, j - ci)) & "; - ]"
                        End If
                        cel.Inserisci(st, stileC)
                        cel.ACapo()
                    Next
                    ci += CAR1_Tpun_num
                End If
                ' Up to three single entries follow, each written only if both the group flag and
                ' its own flag are set.
                If CAR1_Tst_si Then
                    If CAR1_Tst_1_si Then
                        ' Each single-entry loop runs once with j = ci, so every entry is numbered
                        ' 1) and its factors come from arrays indexed by case only.
                        For j = ci To ci
                            Dim st As String = ""
                            st = lin_txt_("Car.Pun.(mur) --- ", "Loa.Conc.(wall) --- ", lc) & j - ci + 1 & ") " & CAR1_Tst_desc & vbTab
                            If CAS1_Ssm_SI(i) = True Then
                                st += " [" & String.Format("{0:N2}", CAS1_C_str_T(i)) & ";" & String.Format("{0:N2}", CAS1_C_str_T_sism(i)) & "]"
                            Else
                                st += " [" & String.Format("{0:N2}", CAS1_C_str_T(i)) & "; - ]"
                            End If
                            cel.Inserisci(st, stileC)
                            cel.ACapo()
                        Next
                        ' Advances the offset past this single entry so the next group starts
                        ' after it.
                        ci += 1
                    End If
                    If CAR1_Tst_2_si Then
                        For j = ci To ci
                            Dim st As String = ""
                            st = lin_txt_("Car.Pun.(mur) --- ", "Loa.Conc.(wall) --- ", lc) & j - ci + 1 & ") " & CAR1_Tst_2_desc & vbTab
                            If CAS1_Ssm_SI(i) = True Then
                                st += " [" & String.Format("{0:N2}", CAS1_C_str_2_T(i)) & ";" & String.Format("{0:N2}", CAS1_C_str_2_T_sism(i)) & "]"
                            Else
                                st += " [" & String.Format("{0:N2}", CAS1_C_str_2_T(i)) & "; - ]"
                            End If
                            cel.Inserisci(st, stileC)
                            cel.ACapo()
                        Next
                        ci += 1
                    End If
                    If CAR1_Tst_3_si Then
                        For j = ci To ci
                            Dim st As String = ""
                            st = lin_txt_("Car.Pun.(mur) --- ", "Loa.Conc.(wall) --- ", lc) & j - ci + 1 & ") " & CAR1_Tst_3_desc & vbTab
                            If CAS1_Ssm_SI(i) = True Then
                                st += " [" & String.Format("{0:N2}", CAS1_C_str_3_T(i)) & ";" & String.Format("{0:N2}", CAS1_C_str_3_T_sism(i)) & "]"
                            Else
                                st += " [" & String.Format("{0:N2}", CAS1_C_str_3_T(i)) & "; - ]"
                            End If
                            cel.Inserisci(st, stileC)
                            cel.ACapo()
                        Next
                        ci += 1
                    End If

                End If
                If CAR1_Snas_si Then
                    For j = ci To CAR1_Snas_num - 1
                    Next
                    ci += CAR1_Snas_num
                End If
                If CAR1_Spun_si Then
                    ' Same offset scheme as the earlier group: j - ci indexes both the
                    ' descriptions and the per-case factor table.
                    For j = ci To ci + CAR1_Spun_num - 1
                        Dim st As String = ""
                        st = lin_txt_("Car.Pun.(str) --- ", "Loa.Conc.(str) --- ", lc) & j - ci + 1 & ") " & CAR1_Spun_desc(j - ci) & vbTab
                        If CAS1_Ssm_SI(i) = True Then
                            st += " [" & String.Format("{0:N2}", CAS1_C_str_pun(i, j - ci)) & ";" & String.Format("{0:N2}", CAS1_C_str_pun_sism(i, j - ci)) & "]"
                        Else
                            st += " [" & String.Format("{0:N2}", CAS1_C_str_pun(i, j - ci)) & "; - ]"
                        End If
                        cel.Inserisci(st, stileC)
                        cel.ACapo()
                    Next
                    ci += CAR1_Spun_num
                End If
            End If

        Next
        ' Adds an empty row whose one cell spans both columns, with its bottom, right and left
        ' borders turned off.
        rig = New MideVan.RelTabRiga(tab)
        cel = New MideVan.RelTabCella(rig)
        cel.IntervalloColonne = 2
        cel.StileCrea()
        cel.Stile.RigaInf = False
        cel.Stile.RigaDes = False
        cel.Stile.RigaSin = False


        ' A second spanning row with the same border settings carries the table caption, written
        ' in the style whose character height was set to 8.
        rig = New MideVan.RelTabRiga(tab)
        cel = New MideVan.RelTabCella(rig)
        cel.IntervalloColonne = 2
        cel.StileCrea()
        cel.Stile.RigaInf = False
        cel.Stile.RigaDes = False
        cel.Stile.RigaSin = False
        cel.Inserisci(lin_txt_("Casi di Carico", "Load Cases", lc), stile_tabella)

    End Sub


End Module
End Namespace
