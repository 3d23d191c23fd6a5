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
    ''' Saves the Dr, Fi, E, K0, G, M, Su and OCR sheets of the C.P.T. summary as their toolbar buttons do and
    ''' returns the pictures. Each sheet ends 10 px from the right with its "Media strato" column.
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

End Class
