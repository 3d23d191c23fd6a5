' Exports per-depth geotechnical results as string tables handed to CSVCopia2, one table each for
' deformation modulus, undrained cohesion, liquefaction potential and compaction state. Every
' table has the same layout: row 0 holds a title, row 1 the column headers, and each later row one
' computed depth. Column 0 is the depth, column 1 the blow count, then optional method columns,
' and where present an average column last. All four methods read shared state: gs_numris,
' gs_risz, gs_punpro, the gs_spt_* flags and the result arrays. Those arrays must hold at least
' gs_numris entries before any method runs.
Imports MideVan.AppAppunti

Partial Public Class RiepilogoSpt
    Inherits System.Windows.Forms.Form

#Region "Procedure ed Eventi gestiti del form"

    Private Sub CopiaInAppuntiM()
        Dim i, j As Integer
        Dim miaMatrice(,) As String
        Dim totRow, totCol As Integer
        Dim infoModulo(,) As String

        ' With no computed depths, a 1x1 table carrying only a message is copied instead, so the
        ' caller still gets output.
        If gs_numris = 0 Then
            ReDim infoModulo(0, 0)
            infoModulo(0, 0) = "Calcoli non eseguiti."
            CSVCopia2(infoModulo)
            Exit Sub
        End If

        ' The two header rows come first, then one row per depth. The columns are depth, blow
        ' count, one per enabled method, then the average. Example: gs_numris = 5 with both flags
        ' on gives totRow 7 and totCol 5, so the array bounds are (6, 4).
        totRow = gs_numris + 2
        totCol = 1

        totCol = totCol + 1
        If gs_spt_m_farrent = True Then
            totCol = totCol + 1
        End If
        If gs_spt_m_menzmal = True Then
            totCol = totCol + 1
        End If
        totCol = totCol + 1                             ' Media

        ' The flags tested here must match those tested while filling below. Otherwise j ends past
        ' the last column and throws, or the average lands short of it.
        ReDim miaMatrice(totRow - 1, totCol - 1)

        ' If gs_punpro is neither test type, cell (0,0) stays Nothing.
        If gs_punpro = TipoProva.spt Then
            miaMatrice(0, 0) = "Risultati Modulo di Deformazione Edometrico per la prova S.P.T. " & umis_tens_scritta
        ElseIf gs_punpro = TipoProva.dp Then
            miaMatrice(0, 0) = "Risultati Modulo di Deformazione Edometrico per la prova D.P. " & umis_tens_scritta
        End If
        ' The title row's remaining cells are set empty so that row has the same width as the
        ' others.
        For i = 1 To totCol - 1
            miaMatrice(0, i) = ""
        Next
        miaMatrice(1, 0) = "Quota [m]"
        ' Matrix row i maps to result index i - 2, skipping the two header rows.
        For i = 2 To totRow - 1
            miaMatrice(i, 0) = gs_risz(i - 2)
        Next

        j = 1
        If gs_punpro = TipoProva.spt Then
            miaMatrice(1, j) = "Nspt"
        Else
            miaMatrice(1, j) = "Ndp"
        End If
        For i = 2 To totRow - 1
            If gs_punpro = TipoProva.spt Then
                ' For SPT the displayed count is the raw count at that depth times the total
                ' correction factor, shown with one decimal. For D.P. it is the blow count
                ' returned by CalcNdpQuota.
                miaMatrice(i, j) = String.Format("{0:N1}", CalcNSptQuota(gs_risz(i - 2)) * CorrezioneSptTotale(gs_risz(i - 2)))
            Else
                Dim NumColpi, NumCentimetri As Double
                CalcNdpQuota(gs_risz(i - 2), NumColpi, NumCentimetri)
                miaMatrice(i, j) = String.Format("{0:N1}", NumColpi)
            End If
        Next

        j = j + 1                           ' Spt 
        ' j moves on only when a method column was written, so optional columns pack left without
        ' gaps. With only the second flag on, that column is 2 and the average is 3.
        If gs_spt_m_farrent = True Then
            miaMatrice(1, j) = "Farrent"
            For i = 2 To totRow - 1
                ' Values are stored through implicit conversion, without the fixed decimal format
                ' used for the cohesion results.
                miaMatrice(i, j) = gs_risspt_m_farrent(i - 2)
            Next

            j = j + 1
        End If
        If gs_spt_m_menzmal = True Then
            miaMatrice(1, j) = "Menzebach & Malcev"
            For i = 2 To totRow - 1
                miaMatrice(i, j) = gs_risspt_m_menzmal(i - 2)
            Next

            j = j + 1
        End If

        ' After the optional columns, j equals totCol - 1, so the average always fills the last
        ' column.
        miaMatrice(1, j) = "Media"
        For i = 2 To totRow - 1
            miaMatrice(i, j) = gs_risspt_m_medio(i - 2)
        Next

        CSVCopia2(miaMatrice)
    End Sub
    Private Sub CopiaInAppuntiCu()
        Dim i, j As Integer
        Dim miaMatrice(,) As String
        Dim totRow, totCol As Integer
        Dim infoModulo(,) As String

        If gs_numris = 0 Then
            ReDim infoModulo(0, 0)
            infoModulo(0, 0) = "Calcoli non eseguiti."
            CSVCopia2(infoModulo)
            Exit Sub
        End If

        ' Same sizing rule as the modulus table, with four optional methods. Example: 3 depths and
        ' only two methods enabled give bounds (4, 4).
        totRow = gs_numris + 2
        totCol = 1

        totCol = totCol + 1
        If gs_spt_cu_terpeck = True Then
            totCol = totCol + 1
        End If
        If gs_spt_cu_dm7 = True Then
            totCol = totCol + 1
        End If
        If gs_spt_cu_sanglerat = True Then
            totCol = totCol + 1
        End If
        If gs_spt_cu_shioifu = True Then
            totCol = totCol + 1
        End If

        totCol = totCol + 1                             ' Media

        ReDim miaMatrice(totRow - 1, totCol - 1)

        If gs_punpro = TipoProva.spt Then
            miaMatrice(0, 0) = "Risultati Coesione non Drenata per la prova S.P.T. " & umis_tens_scritta
        ElseIf gs_punpro = TipoProva.dp Then
            miaMatrice(0, 0) = "Risultati Coesione non Drenata per la prova D.P. " & umis_tens_scritta
        End If
        For i = 1 To totCol - 1
            miaMatrice(0, i) = ""
        Next
        miaMatrice(1, 0) = "Quota [m]"
        For i = 2 To totRow - 1
            miaMatrice(i, 0) = gs_risz(i - 2)
        Next

        j = 1
        If gs_punpro = TipoProva.spt Then
            miaMatrice(1, j) = "Nspt"
        Else
            miaMatrice(1, j) = "Ndp"
        End If
        For i = 2 To totRow - 1
            If gs_punpro = TipoProva.spt Then
                ' Uses the same blow-count rule as the modulus table, so both tables show
                ' identical values in column 1.
                miaMatrice(i, j) = String.Format("{0:N1}", CalcNSptQuota(gs_risz(i - 2)) * CorrezioneSptTotale(gs_risz(i - 2)))
            Else
                Dim NumColpi, NumCentimetri As Double
                CalcNdpQuota(gs_risz(i - 2), NumColpi, NumCentimetri)
                miaMatrice(i, j) = String.Format("{0:N1}", NumColpi)
            End If
        Next

        j = j + 1                           ' Spt 
        If gs_spt_cu_terpeck = True Then
            miaMatrice(1, j) = "Terzaghi & Peck"
            For i = 2 To totRow - 1
                ' Cohesion values are formatted with three decimals, unlike the one decimal used
                ' for the blow count.
                miaMatrice(i, j) = String.Format("{0:N3}", gs_risspt_cu_terpeck(i - 2))
            Next

            j = j + 1
        End If
        If gs_spt_cu_dm7 = True Then
            miaMatrice(1, j) = "DM-7"
            For i = 2 To totRow - 1
                miaMatrice(i, j) = String.Format("{0:N3}", gs_risspt_cu_dm7(i - 2))
            Next

            j = j + 1
        End If
        If gs_spt_cu_sanglerat = True Then
            miaMatrice(1, j) = "Sanglerat"
            For i = 2 To totRow - 1
                miaMatrice(i, j) = String.Format("{0:N3}", gs_risspt_cu_sanglerat(i - 2))
            Next

            j = j + 1
        End If
        If gs_spt_cu_shioifu = True Then
            miaMatrice(1, j) = "Shioi & Fukui"
            For i = 2 To totRow - 1
                miaMatrice(i, j) = String.Format("{0:N3}", gs_risspt_cu_shioifu(i - 2))
            Next

            j = j + 1
        End If

        ' With all four methods enabled, j reaches 6 here, matching totCol - 1.
        miaMatrice(1, j) = "Media"
        For i = 2 To totRow - 1
            miaMatrice(i, j) = String.Format("{0:N3}", gs_risspt_cu_medio(i - 2))
        Next

        CSVCopia2(miaMatrice)
    End Sub
    Private Sub CopiaInAppuntiLiq()
        Dim i, j As Integer
        Dim miaMatrice(,) As String
        Dim totRow, totCol As Integer
        Dim infoModulo(,) As String

        If gs_numris = 0 Then
            ReDim infoModulo(0, 0)
            infoModulo(0, 0) = "Calcoli non eseguiti."
            CSVCopia2(infoModulo)
            Exit Sub
        End If

        ' A full table is built only for SPT; D.P. gets a single-message table in the ElseIf
        ' branch.
        If gs_punpro = TipoProva.spt Then
            totRow = gs_numris + 2
            totCol = 1

            totCol = totCol + 1
            If gs_spt_liq_sid = True Then
                totCol = totCol + 1
            End If
            If gs_spt_liq_iwa = True Then
                totCol = totCol + 1
            End If
            If gs_spt_liq_see = True Then
                totCol = totCol + 1
            End If
            If gs_spt_liq_tok = True Then
                totCol = totCol + 1
            End If
            totCol = totCol + 1                             ' Media

            ReDim miaMatrice(totRow - 1, totCol - 1)

            ' The unit is fixed as dimensionless, unlike the other titles, which append
            ' umis_tens_scritta.
            miaMatrice(0, 0) = "Risultati Potenziale di Liquefazione per la prova S.P.T. [-]"
            For i = 1 To totCol - 1
                miaMatrice(0, i) = ""
            Next
            miaMatrice(1, 0) = "Quota [m]"
            For i = 2 To totRow - 1
                miaMatrice(i, 0) = gs_risz(i - 2)
            Next

            j = 1
            ' Inside the SPT branch this test always takes the SPT path, so the header is Nspt and
            ' the count is the corrected one.
            If gs_punpro = TipoProva.spt Then
                miaMatrice(1, j) = "Nspt"
            Else
                miaMatrice(1, j) = "Ndp"
            End If
            For i = 2 To totRow - 1
                If gs_punpro = TipoProva.spt Then
                    miaMatrice(i, j) = String.Format("{0:N1}", CalcNSptQuota(gs_risz(i - 2)) * CorrezioneSptTotale(gs_risz(i - 2)))
                Else
                    Dim NumColpi, NumCentimetri As Double
                    CalcNdpQuota(gs_risz(i - 2), NumColpi, NumCentimetri)
                    miaMatrice(i, j) = String.Format("{0:N1}", NumColpi)
                End If
            Next

            j = j + 1                           ' Spt 
            If gs_spt_liq_sid = True Then
                miaMatrice(1, j) = "Seed & Idriss"
                For i = 2 To totRow - 1
                    ' Liquefaction values are stored through implicit conversion, with no explicit
                    ' number format.
                    miaMatrice(i, j) = gs_liq_fi_sid(i - 2)
                Next

                j = j + 1
            End If
            If gs_spt_liq_iwa = True Then
                miaMatrice(1, j) = "Iwasaki & Al."
                For i = 2 To totRow - 1
                    miaMatrice(i, j) = gs_liq_fi_iwa(i - 2)
                Next

                j = j + 1
            End If
            If gs_spt_liq_see = True Then
                miaMatrice(1, j) = "Seed & Al"
                For i = 2 To totRow - 1
                    miaMatrice(i, j) = gs_liq_fi_see(i - 2)
                Next

                j = j + 1
            End If
            If gs_spt_liq_tok = True Then
                miaMatrice(1, j) = "Tokimatsu & Yoshimi"
                For i = 2 To totRow - 1
                    miaMatrice(i, j) = gs_liq_fi_tok(i - 2)
                Next

                j = j + 1
            End If

            miaMatrice(1, j) = "Media"
            For i = 2 To totRow - 1
                ' The average column uses the same per-depth indexing as the method columns.
                miaMatrice(i, j) = gs_liq_fi_med(i - 2)
            Next

            CSVCopia2(miaMatrice)

        ElseIf gs_punpro = TipoProva.dp Then

            ' A 2x5 array is copied with only its first cell set; every other cell stays Nothing.
            Dim infoScavo(1, 4) As String
            infoScavo(0, 0) = "Risultati Potenziale di Liquefazione non calcolati per la prova D.P."
            CSVCopia2(infoScavo)

        End If
    End Sub
    Private Sub CopiaInAppuntiAddens()
        Dim i, j As Integer
        Dim miaMatrice(,) As String
        Dim totRow, totCol As Integer
        Dim infoModulo(,) As String

        If gs_numris = 0 Then
            ReDim infoModulo(0, 0)
            infoModulo(0, 0) = "Calcoli non eseguiti."
            CSVCopia2(infoModulo)
            Exit Sub
        End If

        ' This table has a fixed shape and no optional columns: depth, blow count and the
        ' compaction assessment.
        totRow = gs_numris + 2
        totCol = 1
        totCol = totCol + 1             ' colonna 1: dense con Nspt
        totCol = totCol + 1             ' colonna 1: dense con raccomandazioni

        ReDim miaMatrice(totRow - 1, totCol - 1)

        If gs_punpro = TipoProva.spt Then
            ' The title always carries a fixed unit rather than umis_tens_scritta.
            miaMatrice(0, 0) = "Risultati Valutazione dello stato di addensamento per la prova S.P.T. [MPa]"
        ElseIf gs_punpro = TipoProva.dp Then
            miaMatrice(0, 0) = "Risultati Valutazione dello stato di addensamento per la prova D.P. [MPa]"
        End If
        For i = 1 To totCol - 1
            miaMatrice(0, i) = ""
        Next
        miaMatrice(1, 0) = "Quota [m]"
        For i = 2 To totRow - 1
            miaMatrice(i, 0) = gs_risz(i - 2)
        Next

        j = 1
        miaMatrice(1, j) = "Nspt"
        For i = 2 To totRow - 1
            ' Unlike the other tables, this stores the raw CalcNSptQuota value without the
            ' correction factor and without formatting. The header reads Nspt for both test types.
            miaMatrice(i, j) = CalcNSptQuota(gs_risz(i - 2))
        Next

        j = 2
        miaMatrice(1, j) = "Raccomandazioni A.G.I."
        For i = 2 To totRow - 1
            ' Each assessment is read from gs_risspt_addens with the same i - 2 offset.
            miaMatrice(i, j) = gs_risspt_addens(i - 2)
        Next

        j = j + 1
        CSVCopia2(miaMatrice)
    End Sub

#End Region

End Class
