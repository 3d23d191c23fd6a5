' Holds the material data of reinforced concrete: a concrete class, a steel type and their
' coefficients. Class and steel names are converted to the integer indices stored in
' materiali08_dati. m84_SalvaFile writes a header line, then calls m84_SalvaDati to write one
' keyed record per field. m84_LeggiFile reads a file back by handing each line to m84_LeggiDati.
' m84_leggiMaterialiBase reads a different set of keys, which give the class and steel by name,
' and m84_copiaDataBase copies one data object into another.
Imports p_calsez.VarBan

Public Module module1
    ''' <summary>
    ''' Tolerance subtracted from each table strength in m85_punclaDaRck_, so that an Rck equal to a
    ''' table value is placed in that class.
    ''' </summary>
    Const NULLOLOC_generico As Double = 0.000001
    Const TITOLOLOC As String = "materialiCA08_funzioniedati"

    Public Const m81_fessura_w1 = 0.2
    Public Const m81_fessura_w2 = 0.3
    Public Const m81_fessura_w3 = 0.4
    ''' <summary>
    ''' COEFFICIENTE Beta_12 
    ''' </summary>
    Public Const m81_fessura_MoltWm = 1.7
    ''' <summary>
    ''' Count of concrete class indices, 0 to 16: indices 0 to 15 are the named classes and 16 is
    ''' the catch-all "Altra" returned by m85_IndiceClasse_.
    ''' </summary>
    Public Const m81_NROCLA = 17
    Public Const m81_MOLEPS = 100.0
    ''' <summary>
    ''' Copies the environment, the concrete fields and the steel fields from dt1 into dt2, one
    ''' field at a time. m81_AcAomog and m81_alfacc are copied here too.
    ''' </summary>
    Public Sub m84_copiaDataBase(ByVal dt1 As materiali08_dati, ByVal dt2 As materiali08_dati)
        Dim j As Integer
        'condizioni ambientali
        dt2.m81_ambiente = dt1.m81_ambiente
        '1) coefficienti parziali materiali
        'coefficiente di omogeneizzazione del calcestruzzo  
        dt2.m81_alfa = dt1.m81_alfa
        '1-1) classe cls
        dt2.m81_puncla = dt1.m81_puncla
        dt2.m81_ClAgammaC = dt1.m81_ClAgammaC
        dt2.m81_ClADes = dt1.m81_ClADes
        dt2.m81_ClAfck = dt1.m81_ClAfck
        dt2.m81_ClAec2 = dt1.m81_ClAec2
        dt2.m81_ClAecu = dt1.m81_ClAecu
        dt2.m81_alfacc = dt1.m81_alfacc
        dt2.m81_cmin = dt1.m81_cmin
        '1-2) classe acciaio solo calcestruzzo armato
        dt2.m81_TipAcc = dt1.m81_TipAcc

        dt2.m81_AcAgammaS = dt1.m81_AcAgammaS
        dt2.m81_AcADes = dt1.m81_AcADes
        dt2.m81_AcAfyk = dt1.m81_AcAfyk
        dt2.m81_AcAEs = dt1.m81_AcAEs
        dt2.m81_AcAEuk = dt1.m81_AcAEuk
        dt2.m81_AcAgammaS = dt1.m81_AcAgammaS
        dt2.m81_AcAomog = dt1.m81_AcAomog
        dt2.m81_AcASammTA = dt1.m81_AcASammTA
        ' The k ratios are copied element by element into dt2's own array, for slots 0 (B450A), 1
        ' (B450C) and 2 (other steel).
        For j = 0 To 2
            dt2.m81_AccK(j) = dt1.m81_AccK(j)
        Next
    End Sub

    ''' <summary>
    ''' Reads a base materials file in which the concrete class and the steel type are given by
    ''' name. Each line is tested against each key in turn, and only the first key that matches is
    ''' used. ritorno is 1 on success, and 0 if the file cannot be opened or any read fails; fields
    ''' assigned before the failure keep their new values.
    ''' </summary>
    Public Sub m84_leggiMaterialiBase(ByVal dt1 As materiali08_dati, ByVal nomfil As String, Optional ByRef ritorno As Integer = 1)
        Dim n(1) As Integer, ris As String = "", riga As String = ""
        ritorno = 1
        Try
            Using sr As New System.IO.StreamReader(nomfil)
                ' ReadLine returns Nothing at end of file, which ends the loop after that last
                ' value has been passed through the key tests.
                While riga IsNot Nothing
                    riga = sr.ReadLine()
                    If recordfiledati(riga, "CLS_Classe", ris, n) = 1 Then
                        ' A name outside the sixteen known classes gives index 16, for example
                        ' "C30/37" becomes 16.
                        dt1.m81_puncla = m85_IndiceClasse_(ris)
                    ElseIf recordfiledati(riga, "CLS_Coefficiente_GammaC", ris, n) = 1 Then
                        dt1.m81_ClAgammaC = Val(ris)
                    ElseIf recordfiledati(riga, "ALTRA_CLS_Descrizione_classe", ris, n) = 1 Then
                        dt1.m81_ClADes = ris
                    ElseIf recordfiledati(riga, "ALTRA_CLS_fck", ris, n) = 1 Then
                        dt1.m81_ClAfck = Val(ris)
                    ElseIf recordfiledati(riga, "ALTRA_CLS_Deformazione_Ec2", ris, n) = 1 Then
                        dt1.m81_ClAec2 = Val(ris)
                    ElseIf recordfiledati(riga, "ALTRA_CLS_Deformazione_Ecu", ris, n) = 1 Then
                        dt1.m81_ClAecu = Val(ris)
                    ElseIf recordfiledati(riga, "ACC_CA_Tipo", ris, n) = 1 Then ' cosa determina l'utilizzo degli altri valori
                        ' The resulting index 0, 1 or 2 also selects which of the m81_AccK slots
                        ' filled below applies to the chosen steel.
                        dt1.m81_TipAcc = m85_IndiceTipoAcciaio_(ris)
                    ElseIf recordfiledati(riga, "ACC_CA_Coefficiente_GammaS", ris, n) = 1 Then
                        dt1.m81_AcAgammaS = Val(ris)
                    ElseIf recordfiledati(riga, "ACC_CA_Rapporto_k_B450A", ris, n) = 1 Then
                        dt1.m81_AccK(0) = Val(ris)
                    ElseIf recordfiledati(riga, "ACC_CA_Rapporto_k_B450C", ris, n) = 1 Then
                        dt1.m81_AccK(1) = Val(ris)
                        ' ulteriore tipo di acciaio 
                    ElseIf recordfiledati(riga, "ALTRO_ACC_CA_Descrizione", ris, n) = 1 Then
                        dt1.m81_AcADes = ris
                    ElseIf recordfiledati(riga, "ALTRO_ACC_CA_fyk", ris, n) = 1 Then
                        dt1.m81_AcAfyk = Val(ris)
                    ElseIf recordfiledati(riga, "ALTRO_ACC_CA_Deformazione_Euk", ris, n) = 1 Then
                        dt1.m81_AcAEuk = Val(ris)
                    ElseIf recordfiledati(riga, "ALTRO_ACC_CA_ModuloDiElasticita_E", ris, n) = 1 Then
                        dt1.m81_AcAEs = Val(ris)
                    ElseIf recordfiledati(riga, "ALTRO_ACC_CA_TensioneAmmissibile", ris, n) = 1 Then
                        dt1.m81_AcASammTA = Val(ris)
                    ElseIf recordfiledati(riga, "ALTRO_ACC_CA_k", ris, n) = 1 Then
                        dt1.m81_AccK(2) = Val(ris)
                    End If
                End While
            End Using
        Catch ex As Exception : ritorno = 0
        End Try
    End Sub


    ''' <summary>
    ''' Writes primaRiga and then every material field to nomfil, overwriting any existing file.
    ''' ritorno becomes 0 and an error box is shown only when the file cannot be opened.
    ''' </summary>
    Public Sub m84_SalvaFile(ByVal dt1 As materiali08_dati, ByVal nomfil As String, ByVal primaRiga As String, Optional ByRef ritorno As Integer = 1)
        ritorno = 1
        On Error GoTo l0
        ritorno = 1
        Dim pf1 As System.IO.StreamWriter
        pf1 = My.Computer.FileSystem.OpenTextFileWriter(nomfil, False)
        ' From here on the local handler is off, so a failure inside m84_SalvaDati or Close is
        ' raised to the caller rather than reported through ritorno.
        On Error GoTo 0
        pf1.WriteLine(primaRiga)
        m84_SalvaDati(dt1, pf1)
        pf1.Close()
        Exit Sub
' Reached only from the open, so pf1 is normally still Nothing here and nothing needs closing.
l0:     ritorno = 0
        If pf1 IsNot Nothing Then pf1.Close()
        On Error GoTo 0
        MsgBox("File " & nomfil, MsgBoxStyle.Critical, "ERRORE DI SCRITTURA!")
    End Sub


    ''' <summary>
    ''' Writes one record per field through SalvaDatoFile, each keyed by the same name that
    ''' m84_LeggiDati tests for. The concrete class and steel type are saved as indices, not names.
    ''' </summary>
    Public Sub m84_SalvaDati(ByVal dt1 As materiali08_dati, ByVal pf1 As System.IO.StreamWriter)
        SalvaDatoFile(pf1, dt1.m81_ambiente, "CondizioniAmbientali", "")
        SalvaDatoFile(pf1, dt1.m81_alfa, "Alfa_Termico", "")
        'classe cls
        SalvaDatoFile(pf1, dt1.m81_puncla, "CLS_Classe", "")
        SalvaDatoFile(pf1, dt1.m81_ClAgammaC, "CLS_Coefficiente_GammaC", "")
        SalvaDatoFile(pf1, dt1.m81_ClADes, "ALTRA_CLS_Descrizione_classe", "")
        SalvaDatoFile(pf1, dt1.m81_ClAfck, "ALTRA_CLS_fck", "")
        SalvaDatoFile(pf1, dt1.m81_ClAec2, "ALTRA_CLS_Deformazione_Ec2", "")
        SalvaDatoFile(pf1, dt1.m81_ClAecu, "ALTRA_CLS_Deformazione_Ecu", "")
        SalvaDatoFile(pf1, dt1.m81_alfacc, "ALTRA_CLS_Alfa_cc", "")
        SalvaDatoFile(pf1, dt1.m81_cmin, "Rapporto_CCmin", "")
        ' acciaio
        SalvaDatoFile(pf1, dt1.m81_TipAcc, "ACC_CA_Tipo", "")
        SalvaDatoFile(pf1, dt1.m81_AcAgammaS, "ALTRO_ACC_Coefficiente_GammaS", "")
        SalvaDatoFile(pf1, dt1.m81_AcADes, "ALTRO_ACC_Descrizione", "")
        SalvaDatoFile(pf1, dt1.m81_AcAfyk, "ALTRO_ACC_fyk", "")
        SalvaDatoFile(pf1, dt1.m81_AcAEs, "ALTRO_ACC_modulo_Es", "")
        ' The three k ratios share the key "ACC_Kappa" followed by their slot number, and
        ' m84_LeggiDati reads that number back as the array index.
        SalvaDatoFile(pf1, dt1.m81_AccK(0), "ACC_Kappa 0", "")
        SalvaDatoFile(pf1, dt1.m81_AccK(1), "ACC_Kappa 1", "")
        SalvaDatoFile(pf1, dt1.m81_AccK(2), "ACC_Kappa 2", "")
        SalvaDatoFile(pf1, dt1.m81_AcAEuk, "ALTRO_ACC_Euk", "")
        SalvaDatoFile(pf1, dt1.m81_AcAomog, "ALTRO_ACC_CoefOmogen", "")
        SalvaDatoFile(pf1, dt1.m81_AcASammTA, "ALTRO_ACC_SammTA", "")
    End Sub
    ''' <summary>
    ''' Reads nomfil line by line and applies every recognised record to dt1, so fields missing from
    ''' the file keep their current values. ritorno is 0 if opening or reading throws, including a
    ''' bad k index in m84_LeggiDati.
    ''' </summary>
    Public Sub m84_LeggiFile(ByVal dt1 As materiali08_dati, ByVal nomfil As String, Optional ByRef ritorno As Integer = 1)
        Dim ris As String = ""
        ritorno = 1
        Try
            Using sr As New System.IO.StreamReader(nomfil)
                While ris IsNot Nothing
                    ris = sr.ReadLine()
                    ' The final Nothing returned at end of file is passed on to m84_LeggiDati as
                    ' well.
                    m84_LeggiDati(dt1, ris)
                End While
            End Using
        Catch ex As Exception : ritorno = 0
        End Try
    End Sub

    ''' <summary>
    ''' Matches one line against the saved keys and stores its value into the corresponding field of
    ''' dt1. beccato returns 1 when some key matched and 0 otherwise, so callers can try other
    ''' readers on unmatched lines.
    ''' </summary>
    Public Sub m84_LeggiDati(ByVal dt1 As materiali08_dati, ByVal riga As String, Optional ByRef beccato As Integer = 0)
        Dim ris As String = "", n(0) As Integer
        ' The branches are empty because recordfiledatAssegna_ itself stores the value into the
        ' field passed to it; the chain only stops at the first key that matches.
        If recordfiledatAssegna_(riga, dt1.m81_ambiente, "CondizioniAmbientali") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_alfa, "Alfa_Termico") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_puncla, "CLS_Classe") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_ClAgammaC, "CLS_Coefficiente_GammaC") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_ClADes, "ALTRA_CLS_Descrizione_classe") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_ClAfck, "ALTRA_CLS_fck") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_ClAec2, "ALTRA_CLS_Deformazione_Ec2") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_ClAecu, "ALTRA_CLS_Deformazione_Ecu") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_alfacc, "ALTRA_CLS_Alfa_cc") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_cmin, "Rapporto_CCmin") = 1 Then
        ' acciaio
        ElseIf recordfiledatAssegna_(riga, dt1.m81_TipAcc, "ACC_CA_Tipo") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_AcAgammaS, "ALTRO_ACC_Coefficiente_GammaS") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_AcADes, "ALTRO_ACC_Descrizione") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_AcAfyk, "ALTRO_ACC_fyk") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_AcAEs, "ALTRO_ACC_modulo_Es") = 1 Then
        ElseIf recordfiledati(riga, "ACC_Kappa", ris, n) = 1 Then
            ' n(0) is the slot number written after "ACC_Kappa", so it must be 0, 1 or 2 or the
            ' array access throws.
            dt1.m81_AccK(n(0)) = Val(ris)
        ElseIf recordfiledatAssegna_(riga, dt1.m81_AcAEuk, "ALTRO_ACC_Euk") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_AcAomog, "ALTRO_ACC_CoefOmogen") = 1 Then
        ElseIf recordfiledatAssegna_(riga, dt1.m81_AcASammTA, "ALTRO_ACC_SammTA") = 1 Then
        Else : beccato = 0 : Exit Sub
        End If
        beccato = 1
    End Sub


    ''' <summary>
    ''' ricava indice di classe cls data Rck in N/mmq
    ''' </summary>
    ''' <param name="rck"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function m85_punclaDaRck_(ByVal rck As Double) As Integer
        ' Returns the highest class index whose table Rck from m85_rck_ does not exceed rck,
        ' limited to 0 through 15. For example 320 stops at j=5 (350) and gives 4, exactly 300
        ' also gives 4, any value below 150 gives 0, and 2000 runs past j=15 and gives 15. The
        ' starting value 4 is always overwritten because the loop runs at least once.
        Dim j As Integer, pcla As Integer = 4
        ' The loop covers indices 1 to 15, leaving out catch-all index 16, whose m85_rck_ value of
        ' 0 would never stop the search.
        For j = 1 To m81_NROCLA - 2
            pcla = j
            If rck < m85_rck_(pcla) - NULLOLOC_generico Then
                pcla = j - 1
                Exit For
            End If
        Next
        m85_punclaDaRck_ = pcla
    End Function



    ''' <summary>
    ''' Converts a concrete class name into its index, the inverse of m85_NomCla_; a name must match
    ''' exactly to be recognised.
    ''' </summary>
    Public Function m85_IndiceClasse_(ByVal nomcla As String) As Integer
        If nomcla = "C8/10" Then
            m85_IndiceClasse_ = 0
        ElseIf nomcla = "C12/15" Then
            m85_IndiceClasse_ = 1
        ElseIf nomcla = "C16/20" Then
            m85_IndiceClasse_ = 2
        ElseIf nomcla = "C20/25" Then
            m85_IndiceClasse_ = 3
        ElseIf nomcla = "C25/30" Then
            m85_IndiceClasse_ = 4
        ElseIf nomcla = "C28/35" Then
            m85_IndiceClasse_ = 5
        ElseIf nomcla = "C32/40" Then
            m85_IndiceClasse_ = 6
        ElseIf nomcla = "C35/45" Then
            m85_IndiceClasse_ = 7
        ElseIf nomcla = "C40/50" Then
            m85_IndiceClasse_ = 8
        ElseIf nomcla = "C45/55" Then
            m85_IndiceClasse_ = 9
        ElseIf nomcla = "C50/60" Then
            m85_IndiceClasse_ = 10
        ElseIf nomcla = "C55/67" Then
            m85_IndiceClasse_ = 11
        ElseIf nomcla = "C60/75" Then
            m85_IndiceClasse_ = 12
        ElseIf nomcla = "C70/85" Then
            m85_IndiceClasse_ = 13
        ElseIf nomcla = "C80/95" Then
            m85_IndiceClasse_ = 14
        ElseIf nomcla = "C90/105" Then
            m85_IndiceClasse_ = 15
        Else
            ' Every unrecognised name gives 16, which m85_NomCla_ shows as "Altra" and for which
            ' m85_rck_ returns 0.
            m85_IndiceClasse_ = 16
        End If
    End Function
    ''' <summary>
    ''' B450A gives 0 and B450C gives 1; any other name gives 2, the user-defined steel described by
    ''' the ALTRO fields and m81_AccK(2).
    ''' </summary>
    Public Function m85_IndiceTipoAcciaio_(ByVal nomacc As String) As Integer
        If nomacc = "B450A" Then
            m85_IndiceTipoAcciaio_ = 0
        ElseIf nomacc = "B450C" Then
            m85_IndiceTipoAcciaio_ = 1
        Else
            m85_IndiceTipoAcciaio_ = 2
        End If
    End Function

    ''' <summary>
    ''' Inverse of m85_IndiceClasse_; index 16, negative values and any other index outside 0 to 15
    ''' all give "Altra".
    ''' </summary>
    Public Function m85_NomCla_(ByVal pcla As Integer) As String
        If pcla = 0 Then Return "C8/10"
        If pcla = 1 Then Return "C12/15"
        If pcla = 2 Then Return "C16/20"
        If pcla = 3 Then Return "C20/25"
        If pcla = 4 Then Return "C25/30"
        If pcla = 5 Then Return "C28/35"
        If pcla = 6 Then Return "C32/40"
        If pcla = 7 Then Return "C35/45"
        If pcla = 8 Then Return "C40/50"
        If pcla = 9 Then Return "C45/55"
        If pcla = 10 Then Return "C50/60"
        If pcla = 11 Then Return "C55/67"
        If pcla = 12 Then Return "C60/75"
        If pcla = 13 Then Return "C70/85"
        If pcla = 14 Then Return "C80/95"
        If pcla = 15 Then Return "C90/105"
        Return "Altra"
    End Function
    Public Function m85_NomAcc_(ByVal pacc As Integer) As String
        If pacc = 0 Then Return "B450A"
        If pacc = 1 Then Return "B450C"
        Return "Altro"
    End Function

    'RESISTENZA DI CALCOLO IN N/mmqUNIt_
    Public Function m85_rck_(ByVal pcla As Integer) As Double
        ' The table values rise strictly with the index, which is what lets m85_punclaDaRck_ stop
        ' at the first value that exceeds rck.
        If pcla = 0 Then Return 100
        If pcla = 1 Then Return 150
        If pcla = 2 Then Return 200
        If pcla = 3 Then Return 250
        If pcla = 4 Then Return 300
        If pcla = 5 Then Return 350
        If pcla = 6 Then Return 400
        If pcla = 7 Then Return 450
        If pcla = 8 Then Return 500
        If pcla = 9 Then Return 550
        If pcla = 10 Then Return 600
        If pcla = 11 Then Return 670
        If pcla = 12 Then Return 750
        If pcla = 13 Then Return 850
        If pcla = 14 Then Return 950
        If pcla = 15 Then Return 1050
        ' Index 16 and any other index outside 0 to 15 return 0.
        Return 0
    End Function


End Module
