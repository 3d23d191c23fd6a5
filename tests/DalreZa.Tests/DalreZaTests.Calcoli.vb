Imports DalreZa
Imports Xunit

Partial Public Class DalreZaTests

    ''' <summary>
    ''' Deleting or inserting a layer moves the per-layer choices with their layers; Annulla of the
    ''' stratigraphy form puts them back with the layers.
    ''' </summary>
    <Fact>
    Public Sub EliminaEAggiungiStrato_SceltePerStratoSeguonoLoStrato()
        ' The main window generates the sample data when made, so it comes first.
        Dim p As New Principale
        ProfiloSpt()
        gs_nrostr = 3
        gs_quosup(1) = -2
        gs_quosup(2) = -4
        For i As Integer = 0 To 2
            gs_punret(i) = 37
            gs_gamma(i) = 18
        Next
        gs_spt_dr(0) = DrCorrelSPT.skempt
        gs_spt_dr(1) = DrCorrelSPT.gibhol
        gs_spt_dr(2) = DrCorrelSPT.meyerh
        gs_straip(2) = 7
        gs_spt_dr(3) = DrCorrelSPT.nessun
        gs_straip(3) = 0
        Using f As New stratigrafia_new With {.FormPrincipale = p}
            f.Show()
            EliminaStrato(0)
            f.Annulla.PerformClick()
        End Using
        p.Dispose()
        Assert.Equal(New DrCorrelSPT() {DrCorrelSPT.skempt, DrCorrelSPT.gibhol, DrCorrelSPT.meyerh}, gs_spt_dr.Take(3).ToArray())
        ' The new layer 1 starts as a copy of layer 1; the old layers 1 and 2 move to 2 and 3.
        AggiungiStrato(1)
        Assert.Equal(DrCorrelSPT.meyerh, gs_spt_dr(3))
        Assert.Equal(7.0, gs_straip(3))
        EliminaStrato(0)
        Assert.Equal(New DrCorrelSPT() {DrCorrelSPT.gibhol, DrCorrelSPT.gibhol, DrCorrelSPT.meyerh}, gs_spt_dr.Take(3).ToArray())
        Assert.Equal(7.0, gs_straip(2))
    End Sub

    ''' <summary>
    ''' Silty sand (pattern 43), blow counts of 20 at -1, -2 and -3 m, d50 1 mm, results every
    ''' 0.2 m down to 0.45 m below the last test.
    ''' </summary>
    <Fact>
    Public Sub ProvaSpt_Elabora_SabbiaLimosa()
        ProfiloSpt()
        gs_punret(0) = 43
        For i As Integer = 0 To 2
            gs_d50(i) = 1.0
        Next
        gs_pascal = 0.2
        Elabora()
        ' -3.2 m lies inside the last test (from -3 to -3.45 m), sigma'v = 57.6 kPa:
        ' Dr = 100 * sqrt(20 * sqrt(98 / 57.6) / (32 + 0.288 * 57.6)) = 73 %
        Assert.Equal(73, gs_risspt_dr_skempt(IndiceQuota(-3.2)))
        ' d50 = 1 takes the factor 0.68 of the table's 0.9 - 1 band; sigma'v = 36 kPa:
        ' Dr = 100 * sqrt(20 * 0.68 / 1.3 * (0.23 + 0.06) / 9 * sqrt(98 / 36)) = 75 %
        Assert.Equal(75, gs_risspt_dr_cubish(IndiceQuota(-2)))
        ' Sand with fines: G = 1182 * 20 ^ 0.76 * 10.197162 = 117457 in kPa.
        Assert.Equal(117457.0, gs_risspt_g_ohsaiwas(IndiceQuota(-2)) / umis_tens_moltkPa, 0)
    End Sub

    ''' <summary>
    ''' Fine sand under a water table from the top, d50 0.3 mm, magnitude 7.5, amax 0.35.
    ''' </summary>
    <Fact>
    Public Sub ProvaSpt_Elabora_LiquefazioneIwasaki()
        ProfiloSpt()
        For i As Integer = 0 To 2
            gs_d50(i) = 0.3
        Next
        gs_numfal = 1
        gs_ysfald(0) = 0
        gs_yifald(0) = -5
        gs_zpiez(0) = 0
        gs_hpiez(0) = 0
        gs_liq_amax = 0.35
        gs_liq_magn = 7.5
        gs_spt_liq_iwa = True
        Elabora()
        ' At -2 m: sigma v = 36 kPa, sigma'v = 36 - 19.62 = 16.38 kPa = 0.167 kg/cm2.
        ' R = 0.0882 * sqrt(20 / (0.167 + 0.7)) + 0.225 * log10(0.35 / 0.3) = 0.4387
        ' rd = 1 - 0.00765 * 2 = 0.9847, L = 0.65 * 0.35 * 36 / 16.38 * 0.9847 = 0.4924
        Assert.Equal(0.891, gs_liq_fi_iwa(IndiceQuota(-2)), 3)
    End Sub

    ''' <summary>
    ''' Fine sand, dry, qc 8 MPa down to -7 m: at -6 m sigma'v = 108 kPa, which the
    ''' Robertson-Campanella chart places on the 40 degree line.
    ''' </summary>
    <Fact>
    Public Sub ProvaCpt_Elabora_AngoloRobertsonCampanella()
        ProfiloSpt()
        gs_punpro = TipoProva.cpt
        gs_punstru = TipoPenetrometroCPT.meccan
        gs_hultst = 8
        gs_numcpt = 36
        For i As Integer = 0 To gs_numcpt - 1
            gs_zcpt(i) = -0.2 * i
            gs_qc(i) = 8
            gs_fs(i) = 0.1
        Next
        Elabora()
        Assert.Equal(40, gs_riscpt_fi_robcam(IndiceQuota(-6)))
    End Sub

    ''' <summary>
    ''' Annulla leaves the choices as they were: the d50 option's Cubrinowski flag in the S.P.T.
    ''' data, and the relative density correlation refused for a D.P. test.
    ''' </summary>
    <Fact>
    Public Sub Annulla_LasciaLeScelteDiPrima()
        ProfiloSpt()
        gs_spt_attd50 = True
        gs_spt_dr_cubish = True
        Using f As New SPTdati2
            f.Show()
            f.cb_attivad50.Checked = False
            f.Annulla.PerformClick()
        End Using
        Assert.True(gs_spt_dr_cubish)
        gs_punpro = TipoProva.dp
        gs_pundr = DrCorrelSPT.skempt
        Using f As New SPTparametri
            f.Show()
            f.dr_correlaz.SelectedIndex = DrCorrelSPT.cubish
            Assert.Single(Rispondi(Sub() f.Conferma.PerformClick()))
            f.Annulla.PerformClick()
        End Using
        Assert.Equal(DrCorrelSPT.skempt, gs_pundr)
    End Sub

End Class
