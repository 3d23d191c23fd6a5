' Holds a steel grade, a bolt class and a bolt exposure as integer codes in two slots selected by
' dtb, and turns each code into a display name or a strength value through fixed lookup tables.
' MA4_leggi_materiali_base first sets default codes, then reads the steel grade by name from a
' properties file. MA4_salva_dati_su_file writes the three codes under their own keys, and
' MA4_leggi_dati_da_file_ reads them back under those same keys. Every table function takes tipo =
' -1 to mean the code stored in slot dtb. The weld resistance functions combine the
' thickness-dependent strengths with the beta and gamma factors.
Imports na101.VarBan

Module MA1_modulo
    ''' <summary>
    ''' Each of these arrays has upper bound 1, so there are two slots (0 and 1), and every dtb
    ''' argument in this module must be 0 or 1.
    ''' </summary>
    Public MA4_viti_classe_tipo(1) As Integer
    Public MA4_viti_esposiz_tipo(1) As Integer
    Public MA4_acc_tipo(1) As Integer
    Public MA4_premutoOK As Integer = 0
    '---------------------------------------------------------------------------------------------------
    Friend Const MA3_viti_nrocla As Integer = 5
    Friend Const MA3_viti_nroesp As Integer = 3
    Friend Const MA3_acc_nro As Integer = 14
    Friend MA3_disattivaclick As Integer = 1
    '
    Public Sub MA4_leggi_materiali_base(Optional ByVal dtb As Integer = 0) ' NOME_FUNZ: MA4_leggi_materiali_base
        Dim nomefileserapg As String
        Dim s, s1 As String
        ' The properties file is looked for in the working directory returned by the gestionale
        ' object.
        nomefileserapg = p_gest.gest.Gestionale.ge2_dir.dirlav & "\PropMateriali.tx1"
        s = ""
        s1 = ""
        '
        MA4_acc_tipo(dtb) = 1
        MA4_viti_classe_tipo(dtb) = 3
        MA4_viti_esposiz_tipo(dtb) = 0
        '
        Try
            ' Any exception raised while opening or reading, such as a missing file, is caught and
            ' ignored, which leaves the defaults above in place.
            Using reader As New System.IO.StreamReader(nomefileserapg)
                ' s1 starts as "" so the loop runs at least once; ReadLine returns Nothing at end
                ' of file, and that ends the loop.
                While Not s1 Is Nothing
                    s1 = reader.ReadLine()
                    ' Only the steel grade is read from this file, and it is stored by name, so
                    ' MA4_acc_tipo_da_nome_ turns the name back into a code.
                    If VarieBanali.recordfiledatAssegna_(s1, s1, "ACC_CARP_1_Tipo") = 1 Then MA4_acc_tipo(dtb) = MA4_acc_tipo_da_nome_(s1)
                    '
                End While
            End Using
            '
        Catch e As Exception
        End Try
    End Sub
    '
    Public Sub MA4_salva_dati_su_file(ByVal pf1 As System.IO.StreamWriter, Optional ByVal dtb As Integer = 0) ' NOME_FUNZ: MA4_salva_dati_su_file
        '
        VarieBanali.SalvaDatoFile(pf1, MA4_viti_classe_tipo(dtb), "MA4_viti_classe_tipo", "")
        VarieBanali.SalvaDatoFile(pf1, MA4_viti_esposiz_tipo(dtb), "MA4_viti_esposiz_tipo", "")
        VarieBanali.SalvaDatoFile(pf1, MA4_acc_tipo(dtb), "MA4_acc_tipo", "")
        '
    End Sub
    '
    Public Function MA4_leggi_dati_da_file_(ByVal s1 As String, Optional ByVal dtb As Integer = 0) As Integer ' SCOPO MA4_leggi_dati_da_file restituisce 1 se riesce ad interpretare un comando, 0 se non ci riesce
        ' variabili principali
        If VarieBanali.recordfiledatAssegna_(s1, MA4_viti_classe_tipo(dtb), "MA4_viti_classe_tipo") = 1 Then Return 1
        If VarieBanali.recordfiledatAssegna_(s1, MA4_viti_esposiz_tipo(dtb), "MA4_viti_esposiz_tipo") = 1 Then Return 1
        If VarieBanali.recordfiledatAssegna_(s1, MA4_acc_tipo(dtb), "MA4_acc_tipo") = 1 Then Return 1
        Return 0
        '
    End Function
    '
    Public Sub MA4_copia_database(ByVal ori As Integer, ByVal des As Integer)
        ' Copies all three codes from slot ori to slot des, for example to save slot 0 into slot 1
        ' before an edit that may be undone.
        MA4_viti_classe_tipo(des) = MA4_viti_classe_tipo(ori)
        MA4_viti_esposiz_tipo(des) = MA4_viti_esposiz_tipo(ori)
        MA4_acc_tipo(des) = MA4_acc_tipo(ori)
    End Sub
    '
    Public Function MA4_gammaM2_() As Double
        Return 1.25
    End Function
    '
    Public Function MA4_gammaM0_() As Double
        Return 1.05
    End Function
    '
    Public Function MA4_gammaM1_() As Double
        Return 1.05
    End Function
    '
    Public Function MA4_acc_nome_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As String
        ' Codes 0 to 12 have their own names, and any other code, including 13, falls through to
        ' "S 355 W"; this is the exact inverse of MA4_acc_tipo_da_nome_ on 0 to 13.
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return "S 235 (Fe 360)"
        If tipo = 1 Then Return "S 275 (Fe 430)"
        If tipo = 2 Then Return "S 355 (Fe 510)"
        If tipo = 3 Then Return "S 450"
        If tipo = 4 Then Return "S 275 N/NL"
        If tipo = 5 Then Return "S 355 N/NL"
        If tipo = 6 Then Return "S 420 N/NL"
        If tipo = 7 Then Return "S 460 N/NL"
        If tipo = 8 Then Return "S 275 M/ML"
        If tipo = 9 Then Return "S 355 M/ML"
        If tipo = 10 Then Return "S 420 M/ML"
        If tipo = 11 Then Return "S 460 M/ML"
        If tipo = 12 Then Return "S 235 W"
        Return "S 355 W"
    End Function
    '
    Public Function MA4_acc_tipo_da_nome_(Optional ByVal nome As String = "S 275 (Fe 430)", Optional ByVal dtb As Integer = 0) As Integer
        ' The comparison is exact and case-sensitive; a name that matches none of these, even one
        ' with different spacing, maps to code 13.
        If nome = "S 235 (Fe 360)" Then Return 0
        If nome = "S 275 (Fe 430)" Then Return 1
        If nome = "S 355 (Fe 510)" Then Return 2
        If nome = "S 450" Then Return 3
        If nome = "S 275 N/NL" Then Return 4
        If nome = "S 355 N/NL" Then Return 5
        If nome = "S 420 N/NL" Then Return 6
        If nome = "S 460 N/NL" Then Return 7
        If nome = "S 275 M/ML" Then Return 8
        If nome = "S 355 M/ML" Then Return 9
        If nome = "S 420 M/ML" Then Return 10
        If nome = "S 460 M/ML" Then Return 11
        If nome = "S 235 W" Then Return 12
        Return 13
    End Function
    '
    Public Function MA4_acc_fyk_mag_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' These values are used for thicknesses above 40 (see MA4_acc_fyk_eff_). Unknown codes
        ' fall back to the code-13 value, the same as in the name table.
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return 2150
        If tipo = 1 Then Return 2550
        If tipo = 2 Then Return 3350
        If tipo = 3 Then Return 4200
        If tipo = 4 Then Return 2550
        If tipo = 5 Then Return 3350
        If tipo = 6 Then Return 3900
        If tipo = 7 Then Return 4300
        If tipo = 8 Then Return 2550
        If tipo = 9 Then Return 3350
        If tipo = 10 Then Return 3900
        If tipo = 11 Then Return 4300
        If tipo = 12 Then Return 2150
        Return 3350
    End Function
    '
    Public Function MA4_acc_fyk_min_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' These values are used for thicknesses up to and including 40, and each is at least as
        ' high as its entry in the thicker-plate table.
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return 2350
        If tipo = 1 Then Return 2750
        If tipo = 2 Then Return 3550
        If tipo = 3 Then Return 4400
        If tipo = 4 Then Return 2750
        If tipo = 5 Then Return 3550
        If tipo = 6 Then Return 4200
        If tipo = 7 Then Return 4600
        If tipo = 8 Then Return 2750
        If tipo = 9 Then Return 3550
        If tipo = 10 Then Return 4200
        If tipo = 11 Then Return 4600
        If tipo = 12 Then Return 2350
        Return 3550
    End Function
    '
    Public Function MA4_acc_fyk_eff_(ByVal spessore As Double, Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' The boundary belongs to the thinner set: for code 2, a thickness of 40 gives 3550, while
        ' 40.1 gives 3350.
        If spessore <= 40 Then
            Return MA4_acc_fyk_min_(tipo, dtb)
        End If
        Return MA4_acc_fyk_mag_(tipo, dtb)
    End Function
    '
    Public Function MA4_acc_sal_beta0_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' These beta0 factors divide the ultimate strength in MA4_acc_sal_res_gol_eff_; unknown
        ' codes fall back to 0.9.
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return 0.8
        If tipo = 1 Then Return 0.85
        If tipo = 2 Then Return 0.9
        If tipo = 3 Then Return 1
        If tipo = 4 Then Return 0.85
        If tipo = 5 Then Return 0.9
        If tipo = 6 Then Return 1
        If tipo = 7 Then Return 1
        If tipo = 8 Then Return 0.85
        If tipo = 9 Then Return 0.9
        If tipo = 10 Then Return 1
        If tipo = 11 Then Return 1
        If tipo = 12 Then Return 0.8
        Return 0.9
    End Function
    '
    Public Function MA4_acc_sal_beta1_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' These beta1 factors scale the yield strength in MA4_acc_sal_res_gol_rib_1_.
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return 0.85
        If tipo = 1 Then Return 0.7
        If tipo = 2 Then Return 0.7
        If tipo = 3 Then Return 0.62
        If tipo = 4 Then Return 0.7
        If tipo = 5 Then Return 0.7
        If tipo = 6 Then Return 0.62
        If tipo = 7 Then Return 0.62
        If tipo = 8 Then Return 0.7
        If tipo = 9 Then Return 0.7
        If tipo = 10 Then Return 0.62
        If tipo = 11 Then Return 0.62
        If tipo = 12 Then Return 0.85
        Return 0.7
    End Function
    '
    Public Function MA4_acc_sal_beta2_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' These beta2 factors scale the yield strength in MA4_acc_sal_res_gol_rib_2_.
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return 1
        If tipo = 1 Then Return 0.85
        If tipo = 2 Then Return 0.85
        If tipo = 3 Then Return 0.75
        If tipo = 4 Then Return 0.85
        If tipo = 5 Then Return 0.85
        If tipo = 6 Then Return 0.75
        If tipo = 7 Then Return 0.75
        If tipo = 8 Then Return 0.85
        If tipo = 9 Then Return 0.85
        If tipo = 10 Then Return 0.75
        If tipo = 11 Then Return 0.75
        If tipo = 12 Then Return 1
        Return 0.85
    End Function
    '
    Public Function MA4_acc_sal_res_gol_eff_(ByVal spessore As Double, Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' The thickness chooses the ultimate strength table, which is then divided by beta0 times
        ' 1.25. For example, code 2 with thickness 20 gives 5100 / (0.9 * 1.25) = 4533.33, and
        ' code 0 gives 3600 / 1.0 = 3600.
        Return MA4_acc_ftk_eff_(spessore, tipo, dtb) / (MA4_acc_sal_beta0_(tipo, dtb) * MA4_gammaM2_())
    End Function
    '
    Public Function MA4_acc_sal_res_gol_rib_1_(ByVal spessore As Double, Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' For example, code 2 with thickness 20 gives 3550 * 0.7 = 2485, and with thickness 50 it
        ' gives 3350 * 0.7 = 2345.
        Return MA4_acc_fyk_eff_(spessore, tipo, dtb) * MA4_acc_sal_beta1_(tipo, dtb)
    End Function
    '
    Public Function MA4_acc_sal_res_gol_rib_2_(ByVal spessore As Double, Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' For example, code 2 with thickness 20 gives 3550 * 0.85 = 3017.5.
        Return MA4_acc_fyk_eff_(spessore, tipo, dtb) * MA4_acc_sal_beta2_(tipo, dtb)
    End Function
    '
    Public Function MA4_acc_ftk_mag_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' These ultimate strength values are used for thicknesses above 40 (see MA4_acc_ftk_eff_).
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return 3600
        If tipo = 1 Then Return 4100
        If tipo = 2 Then Return 4700
        If tipo = 3 Then Return 5500
        If tipo = 4 Then Return 3700
        If tipo = 5 Then Return 4700
        If tipo = 6 Then Return 5200
        If tipo = 7 Then Return 5400
        If tipo = 8 Then Return 3600
        If tipo = 9 Then Return 4500
        If tipo = 10 Then Return 5000
        If tipo = 11 Then Return 5300
        If tipo = 12 Then Return 3400
        Return 4900
    End Function
    '
    Public Function MA4_acc_ftk_min_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' These values are used for thicknesses up to and including 40.
        If tipo = -1 Then tipo = MA4_acc_tipo(dtb)
        If tipo = 0 Then Return 3600
        If tipo = 1 Then Return 4300
        If tipo = 2 Then Return 5100
        If tipo = 3 Then Return 5500 ' non coperto da ENV
        If tipo = 4 Then Return 3900
        If tipo = 5 Then Return 4900
        If tipo = 6 Then Return 5200
        If tipo = 7 Then Return 5400
        If tipo = 8 Then Return 3700
        If tipo = 9 Then Return 4700
        If tipo = 10 Then Return 5200
        If tipo = 11 Then Return 5400
        If tipo = 12 Then Return 3600
        Return 5100
    End Function
    '
    Public Function MA4_acc_ftk_eff_(ByVal spessore As Double, Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' This uses the same rule as MA4_acc_fyk_eff_: a thickness of exactly 40 takes the
        ' thinner-plate table.
        If spessore <= 40 Then
            Return MA4_acc_ftk_min_(tipo, dtb)
        End If
        Return MA4_acc_ftk_mag_(tipo, dtb)
    End Function
    '
    Public Function MA4_viti_nome_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As String
        ' Bolt class codes 0 to 3 are named one by one, and any other code gives "10.9".
        If tipo = -1 Then tipo = MA4_viti_classe_tipo(dtb)
        If tipo = 0 Then Return "4.6"
        If tipo = 1 Then Return "5.6"
        If tipo = 2 Then Return "6.8"
        If tipo = 3 Then Return "8.8"
        Return "10.9"
    End Function
    '
    Public Function MA4_viti_coefficiente_per_FvRd_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double ' il risultato è il coefficiente alfav di vedere tavolo 4.2.15 ENV vedi nota in 4.2.3.2
        ' Any code other than 0 to 3 takes the "10.9" coefficient of 0.5.
        If tipo = -1 Then tipo = MA4_viti_classe_tipo(dtb)
        If tipo = 0 Then Return 0.6
        If tipo = 1 Then Return 0.6
        If tipo = 2 Then Return 0.5
        If tipo = 3 Then Return 0.6
        Return 0.5
    End Function
    '
    Public Function MA4_viti_fyb_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' The yield strength follows the class name: the first digit times the second, times 100.
        ' For example, "8.8" gives 8 * 8 * 100 = 6400.
        If tipo = -1 Then tipo = MA4_viti_classe_tipo(dtb)
        If tipo = 0 Then Return 2400
        If tipo = 1 Then Return 3000
        If tipo = 2 Then Return 4800
        If tipo = 3 Then Return 6400
        Return 9000
    End Function
    '
    Public Function MA4_viti_ftb_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As Double
        ' The ultimate strength is the first digit of the class name times 1000. For example,
        ' "4.6" gives 4000.
        If tipo = -1 Then tipo = MA4_viti_classe_tipo(dtb)
        If tipo = 0 Then Return 4000
        If tipo = 1 Then Return 5000
        If tipo = 2 Then Return 6000
        If tipo = 3 Then Return 8000
        Return 10000
    End Function
    '
    Public Function MA4_viti_esposiz_(Optional ByVal tipo As Integer = -1, Optional ByVal dtb As Integer = 0) As String
        ' Any code other than 0 or 1 gives the third text.
        If tipo = -1 Then tipo = MA4_viti_esposiz_tipo(dtb)
        If tipo = 0 Then Return "Esposte a fenomeni corrosivi"
        If tipo = 1 Then Return "Non esposte a fenomeni corrosivi"
        Return "Resistenti alla corrosione"
    End Function
    '
End Module
