Imports DalreZa
Imports Xunit

Partial Public Class DalreZaTests

    ''' <summary>
    ''' The C.P.T. readings on one 0.6 m layer, results every step metres from the top.
    ''' </summary>
    Private Shared Sub ProfiloCptStrato(ByVal passo As Double)
        ProfiloCpt()
        gs_nrostr = 1
        gs_quosup(0) = 0
        gs_litolo(0) = "Sabbia fine"
        gs_punret(0) = 37
        gs_gamma(0) = 18
        gs_hultst = 0.6
        gs_numfal = 0
        gs_pundov = 1
        gs_pascal = passo
    End Sub

    ''' <summary>
    ''' Saves the Dr, Fi, E, K0, G, M, Su and OCR sheets of the C.P.T. summary as their toolbar
    ''' buttons do and returns the pictures. Each sheet ends 10 px from the right with its "Media
    ''' strato" column.
    ''' </summary>
    Private Function SalvaRiepiloghiCpt() As List(Of String)
        Dim nomi As New List(Of String)
        Using f As New RiepilogoCpt
            f.Show()
            For Each t As ToolStripButton In {f.tsb_salva, f.tsb_salvafi, f.tsb_salvae, f.tsb_salvak0, f.tsb_salvag, f.tsb_salvam, f.tsb_salvasu, f.tsb_salvaocr}
                Dim nf As String = IO.Path.Combine(m_dir, t.Name & ".jpg")
                Rispondi(Sub() t.PerformClick(), nf)
                nomi.Add(nf)
            Next
        End Using
        Return nomi
    End Function

    ''' <summary>
    ''' A C.P.T. run with one result: the layer mean cell of each sheet is drawn (its right border, in the
    ''' body of the last column, below the 220 px of title and headers).
    ''' </summary>
    <Fact>
    Public Sub RiepilogoCpt_UnSoloRisultato_MediaStratoDisegnata()
        ProfiloCptStrato(1)
        Elabora()
        Assert.Equal(1, gs_numris)
        Dim vuote As New List(Of String)
        For Each nf As String In SalvaRiepiloghiCpt()
            Using b As New Bitmap(nf)
                Dim destra As Integer = b.Width - 10
                Dim scuri As Integer = 0
                For x As Integer = destra - 30 To destra + 2
                    For y As Integer = 225 To b.Height - 15
                        Dim c As Color = b.GetPixel(x, y)
                        If c.R < 100 And c.G < 100 And c.B < 100 Then scuri += 1
                    Next
                Next
                If scuri < 50 Then vuote.Add(IO.Path.GetFileName(nf))
            End Using
        Next
        Assert.Empty(vuote)
    End Sub

    ''' <summary>
    ''' Results computed, then a 0.5 m layer added above the top: every result lies in layer 1,
    ''' so the layer mean column is one shaded cell (odd layer), the first row included.
    ''' </summary>
    <Fact>
    Public Sub RiepilogoCpt_PrimoRisultatoInStrato1_UnaSolaCella()
        ProfiloCptStrato(0.2)
        Elabora()
        Assert.Equal(3, gs_numris)
        gs_nrostr = 2
        gs_quosup(1) = 0
        gs_quosup(0) = 0.5
        gs_litolo(1) = gs_litolo(0)
        gs_punret(1) = gs_punret(0)
        gs_gamma(1) = gs_gamma(0)
        Dim divise As New List(Of String)
        For Each nf As String In SalvaRiepiloghiCpt()
            Using b As New Bitmap(nf)
                ' Inside the first row of the last column, away from the text at the cell centre.
                Dim c As Color = b.GetPixel(b.Width - 20, 232)
                If c.R < 230 Or Math.Abs(c.G - 220) > 15 Or Math.Abs(c.B - 210) > 15 Then divise.Add(IO.Path.GetFileName(nf))
            End Using
        Next
        Assert.Empty(divise)
    End Sub

    ''' <summary>
    ''' DarkBlue text pixels in the data row (or, from y0 125, the header cell) of the last column
    ''' ("Media strato") of a summary sheet with one result row: the column is found from the black
    ''' frame of the title box and of the header row (100 px bands with 10 px gaps).
    ''' </summary>
    Private Shared Function TestoMediaStrato(ByVal pn As Panel, Optional ByVal y0 As Integer = 225) As Integer
        Using b As New Bitmap(pn.Width, pn.Height)
            pn.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            Dim nero As Func(Of Integer, Integer, Boolean) = Function(x, y) b.GetPixel(x, y).GetBrightness() < 0.2 And b.GetPixel(x, y).B < 60
            Dim xr As Integer = b.Width - 1
            While xr > 0 AndAlso Not nero(xr, 60)
                xr -= 1
            End While
            Dim xl As Integer = xr - 3
            While xl > 0 AndAlso Not nero(xl, 170)
                xl -= 1
            End While
            Dim n As Integer = 0
            For x As Integer = xl + 3 To xr - 3
                For y As Integer = y0 To y0 + 90
                    Dim c As Color = b.GetPixel(x, y)
                    If c.B > 100 And c.R < 80 And c.G < 80 Then n += 1
                Next
            Next
            Return n
        End Using
    End Function

    ''' <summary>
    ''' Four layers of 1 m and a 5 m step give a single result row, fewer rows than layers: every
    ''' summary sheet must still paint and show the layer average of that row.
    ''' </summary>
    <Fact>
    Public Sub Riepiloghi_UnaSolaQuota_DisegnanoLaMediaStrato()
        ProfiloSpt()
        gs_nrostr = 4
        For i As Integer = 1 To 3
            gs_quosup(i) = -i
            gs_litolo(i) = gs_litolo(0)
            gs_punret(i) = gs_punret(0)
            gs_gamma(i) = gs_gamma(0)
            gs_OCR(i) = 1
        Next
        gs_hultst = 1
        gs_pascal = 5
        Elabora()
        Assert.Equal(1, gs_numris)
        Using f As New RiepilogoSpt
            f.Show()
            f.Size = New Size(1400, 900)
            For Each pn As Panel In {f.fogliodr, f.foglioe, f.foglioeu, f.fogliog, f.fogliocu, f.fogliom, f.foglioliq, f.fogliovs}
                f.tabcontrol.SelectedTab = CType(pn.Parent, TabPage)
                Application.DoEvents()
                Assert.True(TestoMediaStrato(pn) > 5, "media strato non disegnata in " & pn.Name)
            Next
            Assert.True(TestoMediaStrato(f.fogliocu, 125) > 5, "intestazione media strato vuota in fogliocu")
        End Using
        gs_punpro = TipoProva.dp
        gs_pundp = TipoDP.dpl
        gs_numdp = 3
        For i As Integer = 0 To 2
            gs_zdp(i) = -(i + 1)
            gs_ndp(i) = 10
        Next
        Elabora()
        Using f As New RiepilogoDP
            f.Show()
            f.Size = New Size(1400, 900)
            Application.DoEvents()
            Assert.True(TestoMediaStrato(f.foglio) > 5, "media strato non disegnata nel riepilogo D.P.")
        End Using
    End Sub

    ''' <summary>
    ''' Shade of the first data row (or of row y) of the last column ("Media strato"), near its
    ''' right border (found from the black frame of the title box).
    ''' </summary>
    Private Shared Function SfondoMediaStrato(ByVal pn As Panel, Optional ByVal y As Integer = 226) As Color
        Using b As New Bitmap(pn.Width, pn.Height)
            pn.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
            Dim xr As Integer = b.Width - 1
            While xr > 0 AndAlso b.GetPixel(xr, 60).GetBrightness() >= 0.2
                xr -= 1
            End While
            Return b.GetPixel(xr - 5, y)
        End Using
    End Function

    ''' <summary>
    ''' Results computed, then a 0.5 m layer added above the top: every result lies in layer 1, so
    ''' the layer mean column of each S.P.T. sheet and of the D.P. summaries is one shaded cell (odd
    ''' layer), the first row included, and on the D.P. relative density sheet the last row too.
    ''' </summary>
    <Fact>
    Public Sub RiepiloghiSptDp_PrimoRisultatoInStrato1_UnaSolaCella()
        Dim strato1 As Action = Sub()
                                    gs_nrostr = 2
                                    gs_quosup(1) = 0
                                    gs_quosup(0) = 0.5
                                    gs_litolo(1) = gs_litolo(0)
                                    gs_punret(1) = gs_punret(0)
                                    gs_gamma(1) = gs_gamma(0)
                                    gs_OCR(1) = 1
                                End Sub
        Dim divise As New List(Of String)
        Dim ombra As Action(Of Panel, Integer) = Sub(pn, y)
                                                     Dim c As Color = SfondoMediaStrato(pn, y)
                                                     If c.R < 230 Or Math.Abs(c.G - 220) > 15 Or Math.Abs(c.B - 210) > 15 Then divise.Add(pn.Name)
                                                 End Sub
        ProfiloSpt()
        Elabora()
        strato1()
        Using f As New RiepilogoSpt
            f.Show()
            f.Size = New Size(1400, 900)
            For Each pn As Panel In {f.fogliodr, f.foglioe, f.foglioeu, f.fogliog, f.fogliom, f.foglioliq, f.fogliovs}
                f.tabcontrol.SelectedTab = CType(pn.Parent, TabPage)
                Application.DoEvents()
                ombra(pn, 226)
            Next
        End Using
        ProfiloSpt()
        gs_punpro = TipoProva.dp
        gs_pundp = TipoDP.dpl
        gs_numdp = 3
        For i As Integer = 0 To 2
            gs_zdp(i) = -(i + 1)
            gs_ndp(i) = 10
        Next
        Elabora()
        strato1()
        Using f As New RiepilogoDP
            f.Show()
            f.Size = New Size(1400, 900)
            Application.DoEvents()
            ombra(f.foglio, 226)
        End Using
        Using f As New RiepilogoSpt
            f.Show()
            f.Size = New Size(1400, 900)
            f.tabcontrol.SelectedTab = CType(f.fogliodr.Parent, TabPage)
            Application.DoEvents()
            ' The sheet is 300 + 30 px a row high; its rows end just above the 10 px bottom margin.
            ombra(f.fogliodr, 300 + 30 * gs_numris - 20)
        End Using
        Assert.Empty(divise)
    End Sub

    ''' <summary>
    ''' One C.P.T. result and a second layer added below it: the saved layer mean table has one
    ''' row per layer inside the picture, and the copied table one line per layer.
    ''' </summary>
    <Fact>
    Public Sub RisultatiUtenteMediaCpt_PiuStratiCheRisultati()
        ProfiloCptStrato(1)
        Elabora()
        Assert.Equal(1, gs_numris)
        gs_nrostr = 2
        gs_quosup(1) = -0.3
        gs_litolo(1) = gs_litolo(0)
        gs_punret(1) = gs_punret(0)
        gs_gamma(1) = gs_gamma(0)
        Dim nf As String = IO.Path.Combine(m_dir, "media.jpg")
        Using f As New Risultati_utente_media
            f.Show()
            Rispondi(Sub() f.tsb_salva.PerformClick(), nf)
            f.tsb_copia.PerformClick()
        End Using
        ' Row borders in the first column, below the 220 px of title and headers.
        Dim righe As Integer = 0
        Using b As New Bitmap(nf)
            For y As Integer = 222 To b.Height - 1
                If b.GetPixel(12, y).GetBrightness() < 0.3 And b.GetPixel(12, y - 1).GetBrightness() >= 0.3 Then righe += 1
            Next
        End Using
        Assert.Equal(2, righe)
        Dim copia() As String = Clipboard.GetText().Replace(vbCr, "").Split(CChar(vbLf))
        Assert.StartsWith("Strato 2" & vbTab, copia(3))
    End Sub

    ''' <summary>
    ''' The friction angle table copied for a spreadsheet: the Malcev column holds Malcev's
    ''' values (29, 27, 26 at -1, -2, -3 m), not Schmertmann 1978's (42, 40, 38).
    ''' </summary>
    <Fact>
    Public Sub RiepilogoSpt_CopiaAngoloDiAttrito_ColonnaMalcev()
        ProfiloSpt()
        Elabora()
        Using f As New RiepilogoSpt
            f.Show()
            f.tsb_copiafi.PerformClick()
        End Using
        Dim righe() As String = Clipboard.GetText().Replace(vbCr, "").Split(CChar(vbLf))
        Dim col As Integer = Array.IndexOf(righe(1).Split(CChar(vbTab)), "Malcev")
        Assert.True(col > 0)
        For i As Integer = 0 To gs_numris - 1
            Assert.Equal(CStr(gs_risspt_fi_malcev(i)), righe(i + 2).Split(CChar(vbTab))(col))
        Next
    End Sub

End Class
