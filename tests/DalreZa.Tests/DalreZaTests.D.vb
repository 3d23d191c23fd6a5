Imports DalreZa
Imports Xunit

Partial Public Class DalreZaTests

    ''' <summary>
    ''' A short test computed at a 5 cm step, then again at 50 cm (one label every 4 rows) or 10 cm
    ''' (every 5 rows), which give fewer depths than one label spans. The first label then covers
    ''' the whole depth column: no separator may be drawn inside it, as the depths of the 5 cm run
    ''' would place. The chart is saved at 400 x 900, as in the report; top and larg are the top
    ''' and width of its depth column.
    ''' </summary>
    <Theory>
    <InlineData("SptDr", 185, 38)>
    <InlineData("SptVs", 207, 76)>
    <InlineData("SptLiq", 207, 54)>
    <InlineData("CptDr", 185, 47)>
    <InlineData("CptFi", 185, 38)>
    <InlineData("CptE", 185, 54)>
    <InlineData("CptG", 185, 48)>
    <InlineData("CptSu", 185, 63)>
    Public Sub GraficoConPocheQuote_NessunaLineaNellaColonnaQuote(ByVal nome As String, ByVal top As Integer, ByVal larg As Integer)
        For Each passo As Double In {0.5, 0.1}
            ProfiloSpt()
            gs_hultst = 0.4
            If nome.StartsWith("Cpt") Then
                ProfiloCpt()
                gs_numcpt = 3
            Else
                gs_numspt = 1
                gs_zspt(0) = -0.05
            End If
            gs_pascal = 0.05
            Elabora()
            gs_pascal = passo
            Elabora()
            Assert.InRange(gs_numris, 1, If(passo = 0.5, 4, 5))
            Dim nf As String = IO.Path.Combine(m_dir, nome & ".jpg")
            Select Case nome
                Case "SptDr" : SalvaDisegnoSptDr(nf, 400, 900)
                Case "SptVs" : SalvaDisegnoSptVs(nf, 400, 900)
                Case "SptLiq" : SalvaDisegnoSptLiq(nf, 400, 900)
                Case "CptDr" : SalvaDisegnoCptDr(nf, 400, 900)
                Case "CptFi" : SalvaDisegnoCptFi(nf, 400, 900)
                Case "CptE" : SalvaDisegnoCptE(nf, 400, 900)
                Case "CptG" : SalvaDisegnoCptG(nf, 400, 900)
                Case "CptSu" : SalvaDisegnoCptSu(nf, 400, 900)
            End Select
            ' A separator is a dark line across the column; below the first label it stays blank.
            Using b As New Bitmap(nf)
                Dim linee As Integer = 0
                For x As Integer = 13 To 10 + larg - 3
                    For y As Integer = top + 25 To 880
                        Dim c As Color = b.GetPixel(x, y)
                        If c.R < 150 And c.G < 150 Then linee += 1
                    Next
                Next
                Assert.True(linee < 5, nome & " passo " & passo & ": separatore dentro la colonna (" & linee & ")")
            End Using
        Next
    End Sub

End Class
