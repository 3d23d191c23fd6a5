Imports p_calsez.materialiCA08_funzioniedati
Imports p_calsez.pfd_classePrincipale
Imports p_calsez.calcoli_CA
Imports Xunit

' Sezione 30 x 50 (kg, cm), calcestruzzo fck 250 (fcd = 141.667, eps_c2 0.2%, eps_cu 0.35%),
' acciaio fyk 4500, Es 2000000, k = 1 (nessun incrudimento), eps_uk 7.5%: i valori attesi sono
' quelli del calcolo a mano con lo stress-block parabola-rettangolo.
Public Class SezioneTests
    Const B As Double = 30, H As Double = 50, AS1 As Double = 10, COP As Double = 5

    Private Shared Function Materiale() As materiali08_dati
        Dim mat As New materiali08_dati
        mat.m83_impostaMateriale(0, 0.000012, 16, 1.5, "C250", 250, 0.002, 0.0035, 0.85, 1, 2, 1.15, "B450", 4500, 2000000, 1, 0.075, 15, 2550)
        Return mat
    End Function

    ' stress-block parabola-rettangolo: C = beta1 b fcd x, a beta2 x dal lembo compresso
    Private Shared ReadOnly Beta1 As Double = 1 - 0.002 / (3 * 0.0035)
    Private Shared ReadOnly Beta2 As Double = 1 - (0.0035 ^ 2 / 2 - 0.002 ^ 2 / 12) / (0.0035 ^ 2 * Beta1)

    <Fact>
    Public Sub RettangolareFlessioneSemplice_MomentoComeACalcolo()
        Dim mat = Materiale()
        Dim pfd As New PfdEc2(50, 100, 2, 4, 10)
        Dim fcd As Double = 250 * 0.85 / 1.5, fyd As Double = 4500 / 1.15
        Dim x As Double = AS1 * fyd / (Beta1 * B * fcd)
        Dim atteso As Double = AS1 * fyd * (H - COP - Beta2 * x)

        Dim Mpos As Double = calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, 1, B, H, COP, AS1, COP, 0, 0, 0, 0)
        Assert.Equal(atteso, Mpos, 0)
        ' acciaio snervato e calcestruzzo al limite: la rottura e' lato calcestruzzo
        Assert.Equal(-0.0035, pfd.Ec2_epsela_(0, 0, H / 2), 6)
    End Sub

    <Fact>
    Public Sub SezioneComeGerarPil_PressoflessioneConFerriSimmetrici()
        ' contorno, ferri e materiali inseriti come fa 025 (calcoloSolRdInSezione)
        Dim mat = Materiale()
        Dim pfd As New PfdEc2(50, 100, 2, 4, 10)
        Dim r As Integer
        pfd.utl_annullaDataBase()
        pfd.CA2_inserisciMaterialiSLU(mat, 1)
        pfd.nrocon_ec2 = 1
        pfd.nrover_ec2(0) = 4
        pfd.punmaa_ec2(0) = 0
        Dim zv() As Double = {0, B, B, 0, 0}, yv() As Double = {0, 0, -H, -H, 0}
        For i As Integer = 0 To 4
            pfd.zsez_ec2(0, i) = zv(i)
            pfd.ysez_ec2(0, i) = yv(i)
        Next
        pfd.nrofer_ec2 = 0
        pfd.CA2_InseriscsiFerro(B / 2, -COP, AS1, 1, -1, 1)
        pfd.CA2_InseriscsiFerro(B / 2, -H + COP, AS1, 1, -1, 1)
        pfd.CA2_impostaTolleranze(r, 1)
        Assert.Equal(1, r)

        Dim N As Double = -60000
        pfd.Utl_InserSolage(0, 0, N)
        pfd.CA3_pfdSolUlt(2, r, "")
        Assert.Equal(1, r)
        ' entrambe le armature snervate: x = |N| / (beta1 b fcd)
        Dim fcd As Double = 250 * 0.85 / 1.5, fyd As Double = 4500 / 1.15
        Dim x As Double = -N / (Beta1 * B * fcd)
        Dim atteso As Double = -N * (H / 2 - Beta2 * x) + 2 * AS1 * fyd * (H / 2 - COP)
        ' tolleranza dell'equilibrio 1 kg su N (come in 025): 1 kg sposta M di circa h/2
        Assert.Equal(atteso, pfd.solage_ec2(1), H)
        Assert.Equal(N, pfd.solage_ec2(3))
        ' il momento ultimo resta nella direzione richiesta e My non cambia
        Assert.Equal(0, pfd.solage_ec2(2))
    End Sub

    <Fact>
    Public Sub CompressioneOltreLaResistenza_NessunMomentoResistente()
        Dim mat = Materiale()
        Dim pfd As New PfdEc2(50, 100, 2, 4, 10)
        ' compressione centrata: calcestruzzo a eps_c2 (perno C) e acciaio a fyd
        Dim NRd As Double = -(B * H * 250 * 0.85 / 1.5 + 2 * AS1 * 4500 / 1.15)
        Dim dentro As Double = calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, 1, B, H, COP, AS1, COP, AS1, 0, 0.999 * NRd, 0)
        Assert.True(dentro > 0)
        Assert.Equal(-0.002, pfd.Ec2_epsela_(0, 0, 0), 3)
        Dim fuori As Double = calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, 1, B, H, COP, AS1, COP, AS1, 0, 1.001 * NRd, 0)
        Assert.Equal(0, fuori)
        Assert.Equal(1, pfd.errore_ec2)
    End Sub

    <Fact>
    Public Sub SezioneInAcciaio_MomentoPlastico()
        ' rettangolo 10 x 20 tutto di acciaio elastico-perfettamente plastico (materiale 1)
        Dim mat = Materiale()
        Dim pfd As New PfdEc2(10, 5, 2, 4, 10)
        Dim r As Integer
        pfd.utl_annullaDataBase()
        pfd.CA2_inserisciMaterialiSLU(mat, 0)
        pfd.nrocon_ec2 = 1
        pfd.nrover_ec2(0) = 4
        pfd.punmaa_ec2(0) = 1
        Dim zv() As Double = {-5, 5, 5, -5, -5}, yv() As Double = {-10, -10, 10, 10, -10}
        For i As Integer = 0 To 4
            pfd.zsez_ec2(0, i) = zv(i)
            pfd.ysez_ec2(0, i) = yv(i)
        Next
        pfd.Utl_InserSolage(0, 0, 0)
        pfd.CA3_pfdSolUlt(4, r, "")
        Assert.Equal(1, r)
        ' fibre estreme a eps_ud = 0.9 * 7.5%: resta un nucleo elastico di eps_yd / eps_ud
        Dim fyd As Double = 4500 / 1.15, q As Double = fyd / 2000000 / 0.0675
        Dim atteso As Double = fyd * 20 * 10 ^ 2 / 4 * (1 - q * q / 3)
        Assert.Equal(1, pfd.solage_ec2(2) / atteso, 6)
    End Sub

    <Fact>
    Public Sub PlintoSuTerrenoNonReagenteATrazione_SezioneParzializzata()
        ' come 008 (CalcolaSigma_SuMagrone): contorno elastico a sola compressione, polo assegnato
        Dim p() As Double = {-100, -50, 100, -50, 100, 50, -100, 50}
        Dim sezc As New PfdEc2(5, 1, 1, 1, 3)
        sezc.Utl_InserMaterElastCompress(-0.01, 300000, -2, "elastico_solocompressione")
        sezc.nrocon_ec2 = 1
        sezc.punmaa_ec2(0) = 0
        sezc.nrover_ec2(0) = 4
        For j As Integer = 0 To 4
            sezc.zsez_ec2(0, j) = p(2 * (j Mod 4))
            sezc.ysez_ec2(0, j) = p(2 * (j Mod 4) + 1)
        Next
        sezc.npnt_ec2 = 1
        sezc.zsn_ec2 = 0
        sezc.ysn_ec2 = 0
        ' N = 10000 di compressione con eccentricita' 25 > h/6 verso le y positive
        sezc.solage_ec2(1) = 10000 * 25 : sezc.solage_ec2(2) = 0 : sezc.solage_ec2(3) = -10000
        sezc.Ec2_calcolodeformazioni(1)
        Assert.Equal(0, sezc.errore_ec2)
        ' diagramma triangolare su 3 (h/2 - e) = 75: sigma max = 2 N / (3 b (h/2 - e))
        Dim smax As Double = -2 * 10000 / (3 * 200 * 25)
        Assert.Equal(smax, sezc.Utl_SigmaVertice_(0, 2), 6)
        Assert.Equal(smax, sezc.Utl_SigmaMinContorno_(0, 0), 6)
        Assert.Equal(0, sezc.Utl_SigmaVertice_(0, 0))
        ' trazione: nessun equilibrio possibile
        sezc.solage_ec2(3) = 10000
        sezc.Ec2_calcolodeformazioni(1)
        Assert.Equal(1, sezc.errore_ec2)
    End Sub

    <Fact>
    Public Sub TensioniAmmissibili_MomentoDellaSezioneFessurata()
        Dim mat = Materiale()
        Dim pfd As New PfdEc2(50, 100, 2, 4, 10)
        Dim n As Double = 15, d As Double = H - COP
        Dim x As Double = n * AS1 / B * (-1 + Math.Sqrt(1 + 2 * B * d / (n * AS1)))
        Dim zb As Double = d - x / 3
        Dim atteso As Double = Math.Min(mat.m82_SammAccTA_() * AS1 * zb, mat.m82_SammClsTA_() * B * x / 2 * zb)
        Dim M As Double = calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettTA_(pfd, mat, 1, B, H, COP, AS1, COP, 0, n, 0)
        Assert.Equal(1, M / atteso, 6)
    End Sub

    <Fact>
    Public Sub TaglioConStaffe_VRdComeACalcolo()
        ' sezione e chiamata come in 025: quattro ferri d'angolo, staffe a due bracci diametro 0.8
        Dim mat = Materiale()
        Dim pfd As New PfdEc2(50, 100, 2, 4, 10)
        pfd.utl_annullaDataBase()
        pfd.nrocon_ec2 = 1
        pfd.nrover_ec2(0) = 4
        Dim zv() As Double = {0, B, B, 0, 0}, yv() As Double = {0, 0, -H, -H, 0}
        For i As Integer = 0 To 4
            pfd.zsez_ec2(0, i) = zv(i)
            pfd.ysez_ec2(0, i) = yv(i)
        Next
        For Each f As Double() In {New Double() {4, -4}, New Double() {26, -4}, New Double() {4, -46}, New Double() {26, -46}}
            pfd.CA2_InseriscsiFerro(f(0), f(1), 3.14, 1, -1, 1)
        Next
        pfd.Utl_InserSolage(0, 0, 0)
        Dim r As Integer
        Dim asw As Double = calcoliFacilitatiCA.ca7_aFerriTotale_(2, 0.8)
        Dim zb As Double = 0.9 * 46, fyd As Double = 4500 / 1.15, fcd As Double = 250 * 0.85 / 1.5
        ' passo 20: prevalgono le staffe, ctg(teta) = 2.5
        Dim v As Double = calcoliFacilitatiCA.CA3_taglio_VRd_conStaffe_(pfd, mat, asw, 20, r, 1, -1, -1, 1, 1, 1, 2.5, 0, 0, 0)
        Assert.Equal(1, r)
        Assert.Equal(zb * asw / 20 * fyd * 2.5, v, 3)
        ' passo 5: ctg(teta) dove VRsd = VRcd, 1 + ctg^2 = bw 0.5 fcd s / (Asw fyd)
        v = calcoliFacilitatiCA.CA3_taglio_VRd_conStaffe_(pfd, mat, asw, 5, r, 1, -1, -1, 1, 1, 1, 2.5, 0, 0, 0)
        Dim ctg As Double = Math.Sqrt(30 * 0.5 * fcd * 5 / (asw * fyd) - 1)
        Assert.Equal(zb * asw / 5 * fyd * ctg, v, 3)
    End Sub

End Class
