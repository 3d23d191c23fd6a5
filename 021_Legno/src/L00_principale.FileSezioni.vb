' Saves and reloads the user's timber panel settings as keyed text lines, and derives rectangular
' section properties for a bar of the 3D structure. Writing goes through SalvaDatoFile, one key
' per value. Reading feeds each line to recordfiledatAssegna_ with each known key until one
' accepts it, so the keys written here and the keys tested on load must stay identical. The
' material block is written and read by a shared pair of routines, used both inside the full panel
' file and alone in a material file. The section functions all start from the bar index, reach the
' section through l10_ast_psez3D_, and build area, inertias, a torsional constant and a torsion
' factor from base and height.
Imports System.Math
Imports System.IO


Partial Public Class L00_principale

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 1 in ritorno when the whole file was written, and 0 after any exception, which is
    ''' also shown to the user in a message box; an existing file at nomout is overwritten.
    ''' </summary>
    Public Sub l10_fil_salvafile(nomout As String, ByRef ritorno As Integer)
        '
        ' scrive il file nomout
        ' questa procedura scrive i dati del pannello fattibili da parte dell'utente
        '
        Dim ird, ics As Integer

        ' ritorno starts at 1 so that only the Catch block can lower it to 0.
        ritorno = 1

        Try
            '
            ' scrittura file file la contingenza
            '
            Using pf1 As New StreamWriter(nomout)
                ' The header line comes first, built by vg4_salvaFilePrimaRiga_ with the kind tag
                ' file_legno; the material-only save uses materiale_legno instead.
                pf1.WriteLine(varieGest_cond.vg4_salvaFilePrimaRiga_("file_legno", "non_presente", 0))
                ' The material block sits right after the header, and l10_fil_mat_aprifil_corpo
                ' reads the same keys back, so the two routines must change together.
                l10_fil_mat_salvafil_corpo(pf1)
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_classe_servizio, "mat_classe_servizio", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_tipo_legno, "mat_tipo_legno", "")

                ' Indexes 0 to 4 are written, one per duration class; each key is built with Str,
                ' which puts a leading space before a non-negative number, so index 2 gives the
                ' key "mat_kmodA 2".
                For ird = 0 To 4
                    VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_kmodA(ird), "mat_kmodA" & Str(ird), "")
                Next

                ' The case count is stored before the per-case values and bounds the loop below;
                ' with a count of zero no case entries are written.
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_cas3D_numero, "cas3D_numero", "")
                ' Each case writes three entries with the same index suffix, in the same Str form
                ' as the kmod keys.
                For ics = 0 To l31_cas3D_numero - 1
                    VarBan.VarieBanali.SalvaDatoFile(pf1, l31_cas3D_puncladur(ics), "cas3D_puncladur" & Str(ics), "")
                    VarBan.VarieBanali.SalvaDatoFile(pf1, l31_cas3D_nome(ics), "cas3D_nome" & Str(ics), "")
                    VarBan.VarieBanali.SalvaDatoFile(pf1, l31_cas3D_infagg(ics), "cas3D_infagg" & Str(ics), "")
                Next

                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_kdefA, "mat_kdefA", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_gammaMA, "mat_gammaMA", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_betaCA, "mat_betaCA", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_tauMinTorsione, "mat_tauMinTorsione", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_mat_riferimentoA, "mat_riferimentoA", "")

                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_sel_nomiaste, "sel_nomiaste", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_sel_nomastelenco, "sel_nomastelenco", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_sel_materiale, "sel_materiale", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_sel_colore, "sel_colore", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_sel_desast, "sel_desast", "")

                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_fil_automatico, "fil_automatico", "")
                VarBan.VarieBanali.SalvaDatoFile(pf1, l31_fil_nomeoutA, "fil_nomeoutA", "")
                ' The check box state is stored as an integer through InteroDaBooleano_ and turned
                ' back into a Boolean through BooleanoDaIntero_ on load.
                VarBan.VarieBanali.SalvaDatoFile(pf1, VarBan.VarieBanali.InteroDaBooleano_(ordinaPerSezione_c.Checked), "ordinaPerSezione", "")

                pf1.Close()
            End Using

        Catch exc As Exception

            MsgBox("Errore in scrittura del file " & nomout & Chr(13) & "Messaggio: " & exc.Message, MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)

            ritorno = 0

        End Try

    End Sub

    ''' <summary>
    ''' Reads nomout line by line and hands each line first to the material matcher, then to each
    ''' panel key in turn; the first matcher returning 1 takes the line. ritorno ends as 1, or as 0
    ''' after any exception, which unlike the save is not shown to the user.
    ''' </summary>
    Public Sub l10_fil_aprifile(nomout As String, ByRef ritorno As Integer)
        '
        ' assegna il file nomout
        ' questa procedura assegna i dati in un file fattibili da parte dell'utente
        '
        Dim s1, stvuo As String
        Dim intero As Integer

        ritorno = 1

        Try

            Using instr As New StreamReader(nomout)
                '
                ' aggiornamento file file la contingenza
                '
                stvuo = ""
                s1 = ""
                ' The loop makes one more pass after the last line: the pass in which ReadLine
                ' returns Nothing still goes through the matchers before the condition ends the
                ' loop.
                While Not s1 Is Nothing

                    s1 = instr.ReadLine()

                    ' Keys are recognised by content, not by position, so their order in the file
                    ' does not matter.
                    If l10_fil_mat_aprifil_corpo(s1) = 1 Then

                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_classe_servizio, "mat_classe_servizio") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_tipo_legno, "mat_tipo_legno") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_kmodA, "mat_kmodA") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_kdefA, "mat_kdefA") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_cas3D_numero, "cas3D_numero") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_cas3D_puncladur, "cas3D_puncladur") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_cas3D_nome, "cas3D_nome") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_cas3D_infagg, "cas3D_infagg") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_gammaMA, "mat_gammaMA") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_betaCA, "mat_betaCA") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_tauMinTorsione, "mat_tauMinTorsione") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_mat_riferimentoA, "mat_riferimentoA") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_sel_nomiaste, "sel_nomiaste") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_sel_nomastelenco, "sel_nomastelenco") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_sel_materiale, "sel_materiale") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_sel_colore, "sel_colore") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_sel_desast, "sel_desast") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_fil_automatico, "fil_automatico") = 1 Then
                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, l31_fil_nomeoutA, "fil_nomeoutA") = 1 Then

                    ElseIf VarBan.VarieBanali.recordfiledatAssegna_(s1, intero, "ordinaPerSezione") = 1 Then
                    Else
                        ordinaPerSezione_c.Checked = VarBan.VarieBanali.BooleanoDaIntero_(intero)
                    End If

                End While
            End Using


        Catch exc As Exception


            ritorno = 0

        End Try

    End Sub

    ''' <summary>
    ''' Writes a file holding only the header and the material block, with the same success and
    ''' error handling as the panel save; l10_fil_mat_aprifile reads it back.
    ''' </summary>
    Public Sub l10_fil_mat_salvafile(nomout As String, ByRef ritorno As Integer)
        '
        ' scrive il file nomout del materiale
        ' questa procedura scrive i dati del pannello fattibili da parte dell'utente
        '
        ritorno = 1
        Try
            '
            ' scrittura file file la contingenza
            '
            Using pf1 As New StreamWriter(nomout)
                pf1.WriteLine(varieGest_cond.vg4_salvaFilePrimaRiga_("materiale_legno", "non_presente", 0))
                l10_fil_mat_salvafil_corpo(pf1)
                pf1.Close()
            End Using


        Catch exc As Exception

            MsgBox("Errore in scrittura del file " & nomout & Chr(13) & "Messaggio: " & exc.Message, MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)

            ritorno = 0

        End Try

    End Sub

    ''' <summary>
    ''' Writes the fields of the shared material object l32_mat, three text fields and then twelve
    ''' numeric ones, each under a mat_ key; the caller owns the writer and closes it.
    ''' </summary>
    Public Sub l10_fil_mat_salvafil_corpo(pf1 As StreamWriter)
        '
        ' questa procedura scrive i dati del pannello fattibili da parte dell'utente
        ' legati al calcolo della trave nel file pf1
        ' 

        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.descrizione, "mat_descrizione", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.norma, "mat_norma", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.classe, "mat_classe", "")

        '
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.fmk, "mat_fmk", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.ft0k, "mat_ft0k", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.ft90k, "mat_ft90k", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.fc0k, "mat_fc0k", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.fc90k, "mat_fc90k", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.fvk, "mat_fvk", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.E0m, "mat_E0m", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.E005, "mat_E005", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.E90m, "mat_E90m", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.Gm, "mat_Gm", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.Rok, "mat_Rok", "")
        VarBan.VarieBanali.SalvaDatoFile(pf1, l32_mat.Rom, "mat_Rom", "")

    End Sub


    ''' <summary>
    ''' Loads only the keys tested by l10_fil_mat_aprifil_corpo, and lines it does not match have no
    ''' effect; ritorno is 1, or 0 without any message after an exception.
    ''' </summary>
    Public Sub l10_fil_mat_aprifile(nomout As String, ByRef ritorno As Integer)
        '
        ' assegna il file nomout
        ' questa procedura assegna i dati in un file fattibili da parte dell'utente
        '
        Dim s1, stvuo As String

        ritorno = 1

        Try
            Using instr As New StreamReader(nomout)

                '
                ' aggiornamento file file la contingenza
                '
                stvuo = ""
                s1 = ""
                While Not s1 Is Nothing

                    s1 = instr.ReadLine()

                    If l10_fil_mat_aprifil_corpo(s1) = 1 Then

                    End If

                End While

            End Using

        Catch exc As Exception


            ritorno = 0

        End Try

    End Sub
    ''' <summary>
    ''' Tests the line against each material key in the writer's order and returns 1 at the first
    ''' match, or 0 if none matched; l10_fil_aprifile uses the 0 to go on to its own keys.
    ''' </summary>
    Public Function l10_fil_mat_aprifil_corpo(s1 As String) As Integer
        '
        ' riporta 1 se trova una variabile dei pannelli
        '
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.descrizione, "mat_descrizione") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.norma, "mat_norma") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.classe, "mat_classe") = 1 Then
            Return 1
        End If

        '
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.fmk, "mat_fmk") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.ft0k, "mat_ft0k") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.ft90k, "mat_ft90k") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.fc0k, "mat_fc0k") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.fc90k, "mat_fc90k") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.fvk, "mat_fvk") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.E0m, "mat_E0m") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.E005, "mat_E005") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.E90m, "mat_E90m") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.Gm, "mat_Gm") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.Rok, "mat_Rok") = 1 Then
            Return 1
        End If
        If VarBan.VarieBanali.recordfiledatAssegna_(s1, l32_mat.Rom, "mat_Rom") = 1 Then
            Return 1
        End If

        Return 0
    End Function


    ''' <summary>
    ''' Resolves the section in two steps: the bar index selects the 3D bar through l31_ast_pun3D,
    ''' and that bar's entry in m3d_punsez gives the row in the section data.
    ''' </summary>
    Public Function l10_ast_psez3D_(punast As Integer) As Integer
        '
        'puntatore della sezione 3D dell'asta formato legno3D
        Return l32_str3d.m3d_punsez(l31_ast_pun3D(punast))
        '
    End Function



    ''' <summary>
    ''' Column 1 of dimens_sez is taken as the base, while l10_sez_altezza_ reads column 0.
    ''' </summary>
    Public Function l10_sez_base_(punast As Integer) As Double
        '
        'base della sezione

        Return l32_sez3d.dimens_sez(l10_ast_psez3D_(punast), 1)

    End Function

    Public Function l10_sez_altezza_(punast As Integer) As Double
        '
        'altezza della sezione

        Return l32_sez3d.dimens_sez(l10_ast_psez3D_(punast), 0)


    End Function


    ''' <summary>
    ''' Inertia about z is b h³/12 with the height cubed; for b = 0.1 and h = 0.2 it gives 0.1 ×
    ''' 0.008 / 12 ≈ 6.67e-5, in the section's length unit to the fourth power.
    ''' </summary>
    Public Function l10_sez_Jzg_(punast As Integer) As Double
        '
        ' momento di inerzia baricentrico
        '
        Dim b As Double = l10_sez_base_(punast)
        Dim h As Double = l10_sez_altezza_(punast)


        Return b * h ^ 3 / 12

    End Function


    ''' <summary>
    ''' Same formula with base and height swapped; for b = 0.1 and h = 0.2 it gives 0.2 × 0.001 / 12
    ''' ≈ 1.67e-5, a quarter of Jzg.
    ''' </summary>
    Public Function l10_sez_Jyg_(punast As Integer) As Double
        '
        ' momento di inerzia baricentrico
        '
        Dim b As Double = l10_sez_base_(punast)
        Dim h As Double = l10_sez_altezza_(punast)

        Return h * b ^ 3 / 12

    End Function

    ''' <summary>
    ''' Orders the sides so that b is the shorter and h the longer whatever the storage, then takes
    ''' b³h/3 divided by (1 + 0.6 b/h). For sides 0.1 and 0.2 that is 0.0002/3 / 1.3 ≈ 5.13e-5; for
    ''' a square of side 0.1 it is 0.0001/3 / 1.6 ≈ 2.08e-5.
    ''' </summary>
    Public Function l10_sez_Jtor_(punast As Integer) As Double
        '
        ' momento di inerzia torsionale
        '
        Dim b As Double = Min(l10_sez_altezza_(punast), l10_sez_base_(punast))
        Dim h As Double = Max(l10_sez_altezza_(punast), l10_sez_base_(punast))

        Return b ^ 3 * h / 3 / (1 + 0.6 * b / h)


    End Function

    Public Function l10_sez_A_(punast As Integer) As Double
        '
        ' area della sezione
        '
        Return l10_sez_base_(punast) * l10_sez_altezza_(punast)


    End Function


    ''' <summary>
    ''' Returns the reciprocal of a factor looked up from the ratio of the long side to the short
    ''' side, in a piecewise table running from 0.208 at ratio 1 to 1/3 at ratio 20 and beyond.
    ''' </summary>
    Public Function l10_sez_alfa_(punast As Integer) As Double
        '
        ' alfa utilizzato nei calcoli a torsione
        '
        Dim a1, h1, b1 As Double

        h1 = Max(l10_sez_base_(punast), l10_sez_altezza_(punast))
        b1 = Min(l10_sez_base_(punast), l10_sez_altezza_(punast))

        ' a1 is at least 1 because the longer side is divided by the shorter. If the shorter side
        ' is zero, Double division gives infinity or NaN instead of an exception, every comparison
        ' below fails, and the Else branch makes the function return 3.
        a1 = h1 / b1

        ' Each branch passes the table values at the ends of its interval. For a1 = 2.5 the fourth
        ' branch uses 0.246 at 2 and 0.263 at 3; a straight line between them gives 0.2545, and
        ' the final inversion makes that about 3.93.
        If a1 < 1.2 Then
            l10_sez_alfa_ = VarBan.VarieBanali.interpola_valore_linearmente_(1.0, 1.2, 0.208, 0.219, a1, NULLOLOC_generico)

        ElseIf a1 < 1.5 Then
            l10_sez_alfa_ = VarBan.VarieBanali.interpola_valore_linearmente_(1.2, 1.5, 0.219, 0.231, a1, NULLOLOC_generico)

        ElseIf a1 < 2 Then
            l10_sez_alfa_ = VarBan.VarieBanali.interpola_valore_linearmente_(1.5, 2.0, 0.231, 0.246, a1, NULLOLOC_generico)

        ElseIf a1 < 3 Then
            l10_sez_alfa_ = VarBan.VarieBanali.interpola_valore_linearmente_(2.0, 3.0, 0.246, 0.263, a1, NULLOLOC_generico)

        ElseIf a1 < 10 Then
            l10_sez_alfa_ = VarBan.VarieBanali.interpola_valore_linearmente_(3.0, 10.0, 0.263, 0.312, a1, NULLOLOC_generico)

        ElseIf a1 < 20 Then
            l10_sez_alfa_ = VarBan.VarieBanali.interpola_valore_linearmente_(10.0, 20.0, 0.312, 1 / 3, a1, NULLOLOC_generico)
        Else
            l10_sez_alfa_ = 1 / 3

        End If

        ' The inversion happens only here, after the table value is chosen, so callers receive
        ' 1/alfa, for example 3 for sections with a ratio of 20 or more.
        l10_sez_alfa_ = 1 / l10_sez_alfa_
        '

    End Function

End Class
