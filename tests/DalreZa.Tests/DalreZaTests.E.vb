Imports DalreZa
Imports Xunit

Partial Public Class DalreZaTests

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
