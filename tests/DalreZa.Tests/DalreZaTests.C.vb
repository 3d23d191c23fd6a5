Imports DalreZa
Imports Xunit

Partial Public Class DalreZaTests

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

End Class
