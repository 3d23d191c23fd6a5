Imports NortaDex
Imports Xunit
Imports Xunit.Abstractions

Public Class Prova
    Private ReadOnly m_out As ITestOutputHelper
    Public Sub New(o As ITestOutputHelper)
        m_out = o
    End Sub
    <Fact>
    Public Sub Finestra()
        g_dp = New MideVan.EstDatiProgramma("|diroot=" & IO.Path.Combine(IO.Path.GetTempPath(), "nd_prova") & "|", MideVan.Est.LivelloProtezione.Libero, "IS GeoPendii", "gs", "gst", "16", _
                                            New MideVan03.Chiave.IndiceModulo() {MideVan03.Chiave.IndiceModulo.NortaDex}, "0001", AddressOf CreaParametriDefault, New String() {"NortaDex"}, Nothing, Nothing)
        Assert.True(g_dp.AvvioProgramma())
        Using f As New Principale
            f.Show()
            Dim h As Double = 10, x1 As Double = 20 + h / Math.Tan(60 * Math.PI / 180)
            Dim xs() As Double = {0, 60, 60, x1, 20, 0}
            Dim ys() As Double = {0, 0, 10, 10, 20, 20}
            gp_punstr(0) = 6
            For i = 0 To 5 : gp_xistra(i, 0) = xs(i) : gp_yistra(i, 0) = ys(i) : Next
            gp_nondre(0) = True : gp_cunter(0) = 40 : gp_gamter(0) = 20 : gp_gamsat(0) = 20
            gp_norma = Norma.dm88
            gp_suprot = SuperficiRottura.circolare : gp_supcir = SuperficiCircolari.perunpunto
            gp_x1punt = x1 : gp_y1punt = 10
            gp_xorigi = 14 : gp_yorigi = 20 : gp_xpasso = 0.5 : gp_ypasso = 0.5 : gp_xnum = 32 : gp_ynum = 32
            gp_fellen = True : gp_bishop = True : gp_janbus = True : gp_janbuc = True : gp_morpri = True : gp_spence = True : gp_sarma = True
            ModuloDisegni.DisegnaMagliaCentri(f.m_minicad, True)
            Parallel.For(0, gp_ncentri, AddressOf PuntiCerchi)
            gp_nsuptot = 0
            For i = 0 To gp_ncentri - 1 : gp_nsuptot += gp_numsup(i) : Next
            Dim t0 = Now
            f.ElaboraToolStripMenuItem.PerformClick()
            IO.File.AppendAllText("/tmp/nd.log", "tempo " & (Now - t0).TotalSeconds & " sup " & gp_nsuptot & " calces " & gp_calces & vbLf)
            For Each m As MetodiStrisce In MetodiScelti()
                Dim isup, icen As Integer
                Dim fs = MinimoMetodo(m, isup, icen)
                IO.File.AppendAllText("/tmp/nd.log", NomeMetodo(m) & " " & fs & " cen " & gp_xcentro(icen) & "," & gp_ycentro(icen) & " r " & gp_ragsup(isup, icen) & vbLf)
            Next
            IO.File.AppendAllText("/tmp/nd.log", "atteso " & (5.24 * 40 / 200) & vbLf)
        End Using
    End Sub
End Class
