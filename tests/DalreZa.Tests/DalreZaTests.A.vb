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

End Class
