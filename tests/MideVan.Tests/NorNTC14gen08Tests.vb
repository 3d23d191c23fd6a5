Imports MideVan
Imports Xunit

' Norme NTC 2008 in daN, cm e daN/cm²: resistenze dei materiali (029), taglio (008, 009),
' amplificazione e coefficienti sismici (003, 005, 008, 009).
Public Class NorNTC14gen08Tests

    <Fact>
    Public Sub Materiali_ResistenzeDiCalcolo()
        Assert.Equal("C25/30", NorNTC14gen08.ClsNome(NorNTC14gen08.ClasseCLS.C25_30))
        Assert.Equal("B450C", NorNTC14gen08.BarNome(NorNTC14gen08.ClasseBar.C))
        Assert.Equal(141.667, NorNTC14gen08.ClsFcd(NorNTC14gen08.ClsFck(NorNTC14gen08.ClasseCLS.C25_30)), 3)
        Assert.Equal(3913.043, NorNTC14gen08.BarFyd(NorNTC14gen08.BarFyk(NorNTC14gen08.ClasseBar.A), 1.15), 3)
        ' fctm = 0,30·fck^(2/3) fino a C50/60, poi 2,12·ln(1 + fcm/10).
        Assert.Equal(17.955, NorNTC14gen08.ClsFctk(250), 3)
        Assert.Equal(30.483, NorNTC14gen08.ClsFctk(600), 3)
    End Sub

    <Fact>
    Public Sub Taglio_SenzaArmatureConMinimoEConArmatureAlPuntoDiEquilibrio()
        ' C25/30, bw 30, d 50, Asl 10: k = 1,632, rho = 0,0067.
        Assert.Equal(7505.8, NorNTC14gen08.SluTagNoArmVrd(250, 1.5, 10, 30, 50, 0), 1)
        ' Senza armatura longitudinale vale il minimo vmin·bw·d.
        Assert.Equal(5475.1, NorNTC14gen08.SluTagNoArmVrd(250, 1.5, 0, 30, 50, 0), 1)

        ' Staffe 2.01 cm² ogni 10 cm: VRsd = VRcd per ctg(teta) = 1,305 (teta 37,5°).
        Dim teta, vrsd, vrcd As Double
        Dim vrd As Double = NorNTC14gen08.SluTagArmVrd(250, 1.5, 4500, 1.15, 2.01, 10, 30, 50, 90, 0, teta, vrsd, vrcd)
        Assert.Equal(37.47, teta, 2)
        Assert.Equal(46171.45, vrd, 0.1)
        Assert.Equal(vrsd, vrcd, 0)
        ' Poche staffe: ctg(teta) resta a 2,5 e governa l'acciaio.
        vrd = NorNTC14gen08.SluTagArmVrd(250, 1.5, 4500, 1.15, 1.005, 20, 30, 50, 90, 0, teta, vrsd, vrcd)
        Assert.Equal(21.8, teta, 1)
        Assert.Equal(vrsd, vrd)
        Assert.True(vrcd > vrsd)
    End Sub

    <Fact>
    Public Sub Sisma_AmplificazioneEBeta()
        ' ag 2,4525 m/s² (0,25 g), Fo 2,5: categoria B 1,40 - 0,40·0,625 = 1,15; C oltre il
        ' limite superiore 1,5 con ag piccola; T2 1,2.
        Assert.Equal(1.15, NorNTC14gen08.CoefSsCap3p2pV(NorNTC14gen08.CategoriaSottosuolo.B, 2.5, 2.4525), 6)
        Assert.Equal(1.5, NorNTC14gen08.CoefSsCap3p2pV(NorNTC14gen08.CategoriaSottosuolo.categoria_C, 2.5, 0.5), 6)
        Assert.Equal(1.15 * 1.2 * 2.4525, NorNTC14gen08.AccelerazioneAmaxCap7p11(NorNTC14gen08.CategoriaTopografica.T2, NorNTC14gen08.CategoriaSottosuolo.B, 2.5, 2.4525), 6)
        Assert.Equal(0.3, NorNTC14gen08.CoefBetaEsseCap7p11pI(0.25, NorNTC14gen08.CategoriaSottosuolo.A))
        Assert.Equal(0.28, NorNTC14gen08.CoefBetaEsseCap7p11pI(0.25, NorNTC14gen08.CategoriaSottosuolo.C))
        Assert.Equal(0.24, NorNTC14gen08.CoefBetaEmmeCap7p11pII(0.15, NorNTC14gen08.CategoriaSottosuolo.B))
        Assert.Equal(0.2, NorNTC14gen08.CoefBetaEmmeCap7p11pII(0.05, NorNTC14gen08.CategoriaSottosuolo.A))
    End Sub

End Class
