Imports DalreZa
Imports Xunit

Partial Public Class DalreZaTests

    ''' <summary>
    ''' The layer of ProfiloSpt with D.P. readings (a DPSH) every half metre down to -2 m.
    ''' </summary>
    Private Shared Sub ProfiloDpModelli()
        ProfiloSpt()
        gs_punpro = TipoProva.dp
        gs_pundp = TipoDP.dpsh
        gs_numdp = 5
        For i As Integer = 0 To 4
            gs_zdp(i) = -0.5 * i
            gs_ndp(i) = 10 + 2 * i
        Next
    End Sub

    ''' <summary>
    ''' Share of the pixels, in the top left w x h corner, that differ clearly between a and b.
    ''' </summary>
    Private Shared Function QuotaDiversa(ByVal a As Bitmap, ByVal b As Bitmap, ByVal w As Integer, ByVal h As Integer) As Double
        Dim diversi As Integer = 0
        For x As Integer = 0 To w - 1
            For y As Integer = 0 To h - 1
                Dim c1 As Color = a.GetPixel(x, y), c2 As Color = b.GetPixel(x, y)
                If Math.Abs(CInt(c1.R) - c2.R) + Math.Abs(CInt(c1.G) - c2.G) + Math.Abs(CInt(c1.B) - c2.B) > 150 Then diversi += 1
            Next
        Next
        Return diversi / (w * h)
    End Function

    ''' <summary>
    ''' Salva writes the chart the form shows: the Dr chart of a D.P. test and the combined Fi
    ''' chart, not the S.P.T. Dr chart or the Fi 2 chart.
    ''' </summary>
    <Fact>
    Public Sub GraficiDrDpEFi1e2_SalvanoIlGraficoAVideo()
        ProfiloDpModelli()
        Elabora()
        Dim dr As New GraficoDpDr_2, fi As New GraficoSptFi_1e2
        For Each c As Tuple(Of Form, Panel, ToolStripButton) In {Tuple.Create(Of Form, Panel, ToolStripButton)(dr, dr.foglio, dr.tsb_salva), _
                                                                 Tuple.Create(Of Form, Panel, ToolStripButton)(fi, fi.foglio, fi.tsb_salva)}
            Using f As Form = c.Item1
                f.Show()
                Application.DoEvents()
                Dim nf As String = IO.Path.Combine(m_dir, f.Name & ".jpg")
                Rispondi(Sub() c.Item3.PerformClick(), nf)
                Dim foglio As Panel = c.Item2
                Using video As New Bitmap(foglio.Width, foglio.Height), salvato As New Bitmap(nf)
                    foglio.DrawToBitmap(video, New Rectangle(0, 0, video.Width, video.Height))
                    Dim q As Double = QuotaDiversa(video, salvato, Math.Min(video.Width, salvato.Width) - 20, Math.Min(video.Height, salvato.Height) - 20)
                    Assert.True(q < 0.01, f.Name & ": il file differisce dal grafico a video per " & q.ToString("P1"))
                End Using
            End Using
        Next
    End Sub

    ''' <summary>
    ''' The six sheets of stratigraphy and test readings, each with the data of its test.
    ''' </summary>
    Private Shared Function ModelliProva() As List(Of Tuple(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument))
        Dim spt As Action = Sub() ProfiloSpt()
        Dim dp As Action = Sub() ProfiloDpModelli()
        Dim cpt As Action = Sub()
                                ProfiloSpt()
                                ProfiloCpt()
                            End Sub
        Dim s1 As New ModelloSPT1, s2 As New ModelloSPT2, d1 As New ModelloDP1, d2 As New ModelloDP2, c1 As New ModelloCPT1, c2 As New ModelloCPT2
        Return New List(Of Tuple(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument)) From {
            Tuple.Create(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument)(spt, s1, s1.foglio, s1.tsb_salva, s1.PrintDocument1),
            Tuple.Create(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument)(spt, s2, s2.foglio, s2.tsb_salva, s2.PrintDocument1),
            Tuple.Create(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument)(dp, d1, d1.foglio, d1.tsb_salva, d1.PrintDocument1),
            Tuple.Create(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument)(dp, d2, d2.foglio, d2.tsb_salva, d2.PrintDocument1),
            Tuple.Create(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument)(cpt, c1, c1.foglio, c1.tsb_salva, c1.PrintDocument1),
            Tuple.Create(Of Action, Form, Panel, ToolStripButton, Printing.PrintDocument)(cpt, c2, c2.foglio, c2.tsb_salva, c2.PrintDocument1)}
    End Function

    ''' <summary>
    ''' At 1:20 the sheet is taller than the window: Salva writes all of it, as the copy does.
    ''' </summary>
    <Fact>
    Public Sub ModelliProva_SalvanoTuttoIlFoglio()
        For Each m In ModelliProva()
            m.Item1.Invoke()
            gs_scala = 50
            Using f As Form = m.Item2
                f.Show()
                Application.DoEvents()
                Dim nf As String = IO.Path.Combine(m_dir, f.Name & ".jpg")
                Rispondi(Sub() m.Item4.PerformClick(), nf)
                Using salvato As New Bitmap(nf)
                    Assert.True(m.Item3.AutoScrollMinSize.Height > m.Item3.Height, f.Name)
                    Assert.Equal(m.Item3.AutoScrollMinSize, salvato.Size)
                End Using
            End Using
        Next
    End Sub

    ''' <summary>
    ''' With the usual one-inch margins the sheet starts one inch (25.4 mm) from the paper edge.
    ''' </summary>
    <Fact>
    Public Sub ModelliProva_StampanoDentroIMargini()
        For Each m In ModelliProva()
            m.Item1.Invoke()
            Using f As Form = m.Item2
                f.Show()
                ' A Letter page at 100 dpi, one pixel a hundredth of an inch, as PrintDocument raises it.
                Using pagina As New Bitmap(850, 1100)
                    pagina.SetResolution(100, 100)
                    Dim g As Graphics = Graphics.FromImage(pagina)
                    g.Clear(Color.White)
                    Dim pp As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                    GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(m.Item5, {pp})
                    g.Dispose()
                    Dim sinistra As Integer = -1
                    For x As Integer = 0 To pagina.Width - 1
                        For y As Integer = 0 To pagina.Height - 1 Step 2
                            If pagina.GetPixel(x, y).GetBrightness() < 0.5 Then sinistra = x : Exit For
                        Next
                        If sinistra >= 0 Then Exit For
                    Next
                    Assert.True(Math.Abs(sinistra - 100) < 10, f.Name & ": stampa da x = " & sinistra)
                End Using
            End Using
        Next
    End Sub

    ''' <summary>
    ''' A test type chosen before any reading is entered: the main drawing still shows the
    ''' profile with the empty test data frame.
    ''' </summary>
    <Fact>
    Public Sub DisegnoPrincipale_ProvaSenzaLetture()
        ProfiloSpt()
        gs_dati_vis = True
        Using f As New Principale
            f.Show()
            For Each tipo As TipoProva In {TipoProva.cpt, TipoProva.dp, TipoProva.spt}
                gs_punpro = tipo
                gs_numcpt = 0
                gs_numdp = 0
                gs_numspt = 0
                f.CadDisegnaTutto(True)
                Assert.False(f.m_minicad.CadVuoto)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The Meyerhof column for more than 5% silt plots its own results, also when the method for
    ''' less than 5% silt is switched off.
    ''' </summary>
    <Fact>
    Public Sub GraficoAngoloAttrito_ColonnaMeyerhofOltre5Limo()
        ProfiloSpt()
        gs_spt_fi_meyer1 = False
        gs_spt_fi_meyer2 = True
        Elabora()
        Assert.Equal(33, gs_risspt_fi_meyer2(1))
        Dim nf As String = IO.Path.Combine(m_dir, "fi.jpg")
        SalvaDisegnoSptFi_1e2(nf, 1600, 1000)
        Dim col As Color = MideVan.Col.Arcobaleno15(7, gs_spt_fi_scuro, False)
        Using b As New Bitmap(nf)
            Dim trovati As Integer = 0
            For x As Integer = 0 To b.Width - 1 Step 2
                For y As Integer = 0 To b.Height - 1 Step 2
                    Dim c As Color = b.GetPixel(x, y)
                    If Math.Abs(CInt(c.R) - col.R) < 20 And Math.Abs(CInt(c.G) - col.G) < 20 And Math.Abs(CInt(c.B) - col.B) < 20 Then trovati += 1
                Next
            Next
            Assert.True(trovati > 200, "barre Meyerhof (>5% limo) non disegnate: " & trovati)
        End Using
    End Sub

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

    <Fact>
    Public Sub ModelloDp_PrimaLetturaMassimaDentroLaColonna()
        ProfiloSpt()
        gs_punpro = TipoProva.dp
        gs_pundp = TipoDP.dpsh
        ' The first blow count is the largest: the Ndp line must start at the right edge of its
        ' column, not past it.
        gs_numdp = 3
        gs_zdp(0) = -1 : gs_ndp(0) = 30
        gs_zdp(1) = -2 : gs_ndp(1) = 10
        gs_zdp(2) = -3 : gs_ndp(2) = 20
        Using f As New ModelloDP1
            f.ClientSize = New Size(1200, 900)
            f.Show()
            Application.DoEvents()
            Using b As New Bitmap(f.foglio.Width, f.foglio.Height)
                f.foglio.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                ' The Ndp line is drawn in (113, 255, 113). Below the header, the rightmost black
                ' pixel is the right side of the Ndp column frame.
                Dim y0 As Integer
                Using gr As Graphics = f.foglio.CreateGraphics()
                    y0 = CInt(80 * gr.DpiY / 25.4)
                End Using
                Dim linea As Integer = -1, cornice As Integer = -1
                For x As Integer = 0 To b.Width - 1
                    For y As Integer = y0 To b.Height - 1
                        Dim c As Color = b.GetPixel(x, y)
                        If Math.Abs(c.R - 113) < 30 And c.G > 200 And Math.Abs(c.B - 113) < 30 Then linea = x
                        If c.R < 60 And c.G < 60 And c.B < 60 Then cornice = x
                    Next
                Next
                Assert.True(linea > 0, "linea Ndp non disegnata")
                Assert.True(linea <= cornice + 1, "linea Ndp oltre la colonna: " & linea & " > " & cornice)
            End Using
        End Using
    End Sub

End Class
