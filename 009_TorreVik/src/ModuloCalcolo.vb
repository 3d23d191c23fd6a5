Namespace TorreVik
''' <summary>
''' Preparazione delle sezioni di verifica per il calcolatore di sezioni (PfdEc2): sezione del
''' fusto alla quota z, della fondazione all'ascissa x e delle ali dei contrafforti, con materiali,
''' armature e sollecitazioni del caso; limiti delle tensioni e dell'apertura delle fessure.
''' Sezioni nel riferimento del calcolatore: y verso valle (fusto) o verso l'alto (fondazione),
''' così che il momento positivo tenda il lato di monte del fusto e il lembo inferiore della
''' fondazione.
''' </summary>
Module ModuloCalcolo

    ''' <summary>Caso di esercizio (stato limite di esercizio).</summary>
    Private Function CasoEsercizio(ByVal ic As Integer) As Boolean
        Return CAS1_tipo(ic) = tipo_cas.Caratteristica OrElse CAS1_tipo(ic) = tipo_cas.Frequente OrElse CAS1_tipo(ic) = tipo_cas.Quasi_Perm
    End Function

    ''' <summary>Materiali calcestruzzo e acciaio (del fusto o della fondazione) nel formato del calcolatore: classe 16 e acciaio 2, i valori scelti.</summary>
    Private Sub ImpostaMateriale(ByVal mat As materiali08_dati, ByVal fondazione As Boolean)
        Dim fck, gc, ac, e2, eu, fyk, gs, es, ft, eud As Double
        Dim dcls, dacc As String
        If NOR_nor = NormativaUsata.EC Then
            fck = If(fondazione, Module1.MAT1_EC_cls_fck_fnd_(), MAT1_EC_cls_fck)
            gc = If(fondazione, Module1.MAT1_EC_cls_gammac_fnd_(), MAT1_EC_cls_gammac)
            ac = If(fondazione AndAlso MAT1_EC_cls_usa_fnd, MAT1_EC_cls_alfacc_fnd, MAT1_EC_cls_alfacc)
            e2 = If(fondazione AndAlso MAT1_EC_cls_usa_fnd, MAT1_EC_cls_epsilonC2_fnd, MAT1_EC_cls_epsilonC2)
            eu = If(fondazione AndAlso MAT1_EC_cls_usa_fnd, MAT1_EC_cls_epsilonCu2_fnd, MAT1_EC_cls_epsilonCu2)
            dcls = If(fondazione AndAlso MAT1_EC_cls_usa_fnd, MAT1_EC_cls_descr_fnd, MAT1_EC_cls_descr)
            fyk = MAT1_EC_acc_fyk : gs = MAT1_EC_acc_gammaS : es = MAT1_EC_acc_E : ft = MAT1_EC_acc_ftk : eud = MAT1_EC_acc_epsilonUD
            dacc = MAT1_EC_acc_descr
        Else
            fck = If(fondazione, Module1.MAT1_NTC_cls_fck_fnd_(), MAT1_NTC_cls_fck)
            gc = If(fondazione, Module1.MAT1_NTC_cls_gammac_fnd_(), MAT1_NTC_cls_gammac)
            ac = If(fondazione AndAlso MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_alfacc_fnd, MAT1_NTC_cls_alfacc)
            e2 = If(fondazione AndAlso MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_epsilonC2_fnd, MAT1_NTC_cls_epsilonC2)
            eu = If(fondazione AndAlso MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_epsilonCu2_fnd, MAT1_NTC_cls_epsilonCu2)
            dcls = If(fondazione AndAlso MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_descr_fnd, MAT1_NTC_cls_descr)
            fyk = MAT1_NTC_acc_fyk : gs = MAT1_NTC_acc_gammaS : es = MAT1_NTC_acc_E : ft = MAT1_NTC_acc_ftk : eud = MAT1_NTC_acc_epsilonUD
            dacc = MAT1_NTC_acc_descr
        End If
        If gc <= 0 Then gc = 1.5
        If ac <= 0 Then ac = 0.85
        If e2 <= 0 Then e2 = 0.002
        If eu <= 0 Then eu = 0.0035
        If gs <= 0 Then gs = 1.15
        If es <= 0 Then es = 2000000
        Dim k As Double = If(fyk > 0 AndAlso ft > fyk, ft / fyk, 1.0)
        Dim euk As Double = If(eud > 0, eud / 0.9, 0.075)
        mat.m83_impostaMateriale(0, 0.000012, 16, gc, dcls, fck, e2, eu, ac, 1, 2, gs, dacc, fyk, es, k, euk, 15, 0.8 * fyk)
    End Sub

    ''' <summary>Inserisce n ferri di area a ciascuno distribuiti nella larghezza b (da z0) alla quota y.</summary>
    Private Sub InserisciFila(ByVal pfd As PfdEc2, ByVal n As Integer, ByVal a As Double, ByVal z0 As Double, ByVal b As Double, ByVal y As Double)
        For i As Integer = 0 To n - 1
            pfd.CA2_InseriscsiFerro(z0 + b * (i + 0.5) / n, y, a, 1, -1)
        Next
    End Sub

    ''' <summary>Ferri (forme fe1) che attraversano la retta orizzontale (fondazione) o la quota z (fusto).</summary>
    Private Sub FerriInSezione(ByVal z As Double, ByVal fondazione As Boolean, ByVal risultato As List(Of G2dPunto), ByVal aree As List(Of Double), ByVal numeri As List(Of Integer))
        For f As Integer = 0 To fe1_nrofor - 1
            Dim ff As Boolean = fe1_tipfer(f) IsNot Nothing AndAlso fe1_tipfer(f).Contains("ferrifond")
            If ff <> fondazione Then Continue For
            For v As Integer = 0 To fe1_nrover(f) - 2
                Dim a0 As Double = If(fondazione, fe1_Xfor(f, v), fe1_Zfor(f, v))
                Dim a1 As Double = If(fondazione, fe1_Xfor(f, v + 1), fe1_Zfor(f, v + 1))
                If (z - a0) * (z - a1) > 0 OrElse Math.Abs(a1 - a0) < 0.000001 Then Continue For
                Dim t As Double = (z - a0) / (a1 - a0)
                Dim b0 As Double = If(fondazione, fe1_Zfor(f, v), fe1_Xfor(f, v))
                Dim b1 As Double = If(fondazione, fe1_Zfor(f, v + 1), fe1_Xfor(f, v + 1))
                risultato.Add(New G2dPunto(z, b0 + (b1 - b0) * t))
                aree.Add(Math.PI * fe1_diamet(f) ^ 2 / 4.0)
                numeri.Add(Math.Max(fe1_nrofer(f), 1))
                Exit For
            Next
        Next
    End Sub

    ''' <summary>Materiali di esercizio (tensioni ammissibili) o ultimi secondo il caso.</summary>
    Private Sub InserisciMateriali(ByVal pfd As PfdEc2, ByVal mat As materiali08_dati, ByVal ic As Integer)
        If CasoEsercizio(ic) Then
            pfd.CA2_inserisciMaterialiTA(mat)
        Else
            pfd.CA2_inserisciMaterialiSLU(mat, 1)
        End If
    End Sub

    ''' <summary>Sollecitazioni (M, N) del fusto alla quota z nel caso ic dai risultati memorizzati.</summary>
    Private Sub SollecitazioniFusto(ByVal z As Double, ByVal ic As Integer, ByRef M As Double, ByRef N As Double)
        M = 0 : N = 0
        For i As Integer = 0 To RIS_num_elv - 1
            If Math.Abs(RIS_quo_elv(i) - z) < 0.001 Then M = RIS_sol_elv_Mom(i, ic) : N = RIS_sol_elv_Nor(i, ic) : Return
        Next
    End Sub

    ''' <summary>
    ''' Sezione del fusto alla quota z per il caso ic: contorno della sezione intermedia del concio,
    ''' ferri delle forme che attraversano la quota, materiali e sollecitazioni.
    ''' </summary>
    Public Sub prepara_pfd_fusto(ByVal z As Double, ByVal ic As Integer, ByVal pfd As PfdEc2, ByVal mat As materiali08_dati)
        ImpostaMateriale(mat, False)
        pfd.utl_annullaDataBase()
        Dim icon As Integer = co3_concio_da_z_(z, 0)
        If icon < 0 Then icon = ESG1_elev_conc_num - 1
        Dim zs, zi As Double
        co3_estremi_z(icon, zs, zi)
        If Not se3_calcola_sezione_intermedia_(se2_nro, z, ESG1_elev_punSez_sup(icon), zs, ESG1_elev_punSez_inf(icon), zi) Then Return
        Dim s As Integer = se2_nro
        Dim zg As Double = se2_zbar(s, 0), yg As Double = se2_ybar(s, 0)
        pfd.nrocon_ec2 = 1
        pfd.punmaa_ec2(0) = 0
        pfd.nrover_ec2(0) = se2_nver(s, 0)
        For v As Integer = 0 To se2_nver(s, 0) - 1
            pfd.zsez_ec2(0, v) = se2_zver(s, 0, v) - zg
            pfd.ysez_ec2(0, v) = se2_yver(s, 0, v) - yg
        Next
        pfd.zsez_ec2(0, se2_nver(s, 0)) = pfd.zsez_ec2(0, 0)
        pfd.ysez_ec2(0, se2_nver(s, 0)) = pfd.ysez_ec2(0, 0)

        ' ferri verticali del fusto: ascissa del ferro -> y della sezione (y = delta - x)
        Dim dx As Double = co3_delta_x_(icon, 0) + (co3_delta_x_(icon, 1) - co3_delta_x_(icon, 0)) * If(Math.Abs(zs - zi) > 0, (zs - z) / (zs - zi), 0)
        Dim pts As New List(Of G2dPunto), ar As New List(Of Double), nr As New List(Of Integer)
        FerriInSezione(z, False, pts, ar, nr)
        Dim b As Double = se2_zmax(s, 0) - se2_zmin(s, 0)
        For k As Integer = 0 To pts.Count - 1
            InserisciFila(pfd, nr(k), ar(k), se2_zmin(s, 0) - zg, b, (dx - pts(k).y) - yg)
        Next
        Dim r As Integer
        pfd.CA2_impostaTolleranze(r, 1)
        InserisciMateriali(pfd, mat, ic)
        Dim M, N As Double
        SollecitazioniFusto(z, ic, M, N)
        pfd.Utl_InserSolage(M, 0, N)
    End Sub

    ''' <summary>Sezione della fondazione (larga il modulo) all'ascissa x per il caso ic.</summary>
    Public Sub prepara_pfd_fnd(ByVal x As Double, ByVal ic As Integer, ByVal pfd As PfdEc2, ByVal mat As materiali08_dati)
        ImpostaMateriale(mat, True)
        pfd.utl_annullaDataBase()
        Dim A, J, h, b, y0, y1 As Double
        Module1.AreaJbSezFond_daX(x, A, J, h, b, y0, y1)
        If h <= 0 Then Return
        pfd.nrocon_ec2 = 1
        pfd.punmaa_ec2(0) = 0
        pfd.nrover_ec2(0) = 4
        Dim zv() As Double = {-b / 2, b / 2, b / 2, -b / 2, -b / 2}, yv() As Double = {-h / 2, -h / 2, h / 2, h / 2, -h / 2}
        For v As Integer = 0 To 4
            pfd.zsez_ec2(0, v) = zv(v) : pfd.ysez_ec2(0, v) = yv(v)
        Next
        Dim pts As New List(Of G2dPunto), ar As New List(Of Double), nr As New List(Of Integer)
        FerriInSezione(x, True, pts, ar, nr)
        For k As Integer = 0 To pts.Count - 1
            InserisciFila(pfd, nr(k), ar(k), -b / 2, b, pts(k).y - 0.5 * (y0 + y1))
        Next
        Dim r As Integer
        pfd.CA2_impostaTolleranze(r, 1)
        InserisciMateriali(pfd, mat, ic)
        Dim M As Double = 0, N As Double = 0
        For i As Integer = 0 To RIS_num_fnd - 1
            If Math.Abs(RIS_quo_fnd(i) - x) < 0.001 Then M = RIS_sol_fnd_Mom(i, ic) : N = RIS_sol_fnd_Nor(i, ic) : Exit For
        Next
        pfd.Utl_InserSolage(M, 0, N)
    End Sub

    ''' <summary>
    ''' Striscia d'ala del contrafforte alla quota z: larga b, spessa h, con le spine trasversali
    ''' del tratto (fe_armT) sui due lati, soggetta al momento M.
    ''' </summary>
    Public Sub prepara_pfd_aliCAP(ByVal ic As Integer, ByVal z As Double, ByVal pfd As PfdEc2, ByVal mat As materiali08_dati, ByVal b As Double, ByVal h As Double, ByVal M As Double)
        ImpostaMateriale(mat, False)
        pfd.utl_annullaDataBase()
        pfd.nrocon_ec2 = 1
        pfd.punmaa_ec2(0) = 0
        pfd.nrover_ec2(0) = 4
        Dim zv() As Double = {-b / 2, b / 2, b / 2, -b / 2, -b / 2}, yv() As Double = {-h / 2, -h / 2, h / 2, h / 2, -h / 2}
        For v As Integer = 0 To 4
            pfd.zsez_ec2(0, v) = zv(v) : pfd.ysez_ec2(0, v) = yv(v)
        Next
        Dim q As Integer = TrattoArmaturaTrasversale(z)
        If q >= 0 AndAlso fe_armT_M_passoT(q) > 0 AndAlso fe_armT_M_diamT(q) > 0 Then
            Dim n As Integer = Math.Max(1, CInt(Math.Floor(b / fe_armT_M_passoT(q))))
            Dim a As Double = Math.PI * fe_armT_M_diamT(q) ^ 2 / 4.0
            Dim c As Double = Math.Max(cp1_Cprf, fe_armT_M_diamT(q))
            InserisciFila(pfd, n, a, -b / 2, b, -h / 2 + c)
            InserisciFila(pfd, n, a, -b / 2, b, h / 2 - c)
        End If
        Dim r As Integer
        pfd.CA2_impostaTolleranze(r, 1)
        InserisciMateriali(pfd, mat, ic)
        pfd.Utl_InserSolage(M, 0, 0)
    End Sub

    ''' <summary>Tratto dell'armatura trasversale (dal piede del fusto verso l'alto) che contiene la quota z.</summary>
    Private Function TrattoArmaturaTrasversale(ByVal z As Double) As Integer
        Dim h As Double = -co3_h_tot_()
        For q As Integer = 0 To fe_armT_numTratti - 1
            If z >= h - 0.000001 AndAlso z <= h + fe_armT_altTratti(q) + 0.000001 Then Return q
            h += fe_armT_altTratti(q)
        Next
        Return -1
    End Function

    ''' <summary>Tratto della soletta (fe_stf, dal piede del fusto verso l'alto) che contiene la quota z; -1 fuori.</summary>
    Public Function TrattoDaQuota_S_(ByVal z As Double) As Integer
        Dim h As Double = -co3_h_tot_()
        For q As Integer = 0 To fe_stf_numTratti - 1
            If z >= h - 0.000001 AndAlso z <= h + fe_stf_altTratti(q) + 0.000001 Then Return q
            h += fe_stf_altTratti(q)
        Next
        Return -1
    End Function

    ''' <summary>Area dei ferri longitudinali tesi per il taglio: dal lato y negativo con momento positivo, positivo altrimenti.</summary>
    Public Function area_armatura_long_taglio(ByVal pfd As PfdEc2, ByVal M As Double) As Double
        Dim a As Double = 0
        For i As Integer = 0 To pfd.nrofer_ec2 - 1
            If (M >= 0 AndAlso pfd.yfer_ec2(i) < 0) OrElse (M < 0 AndAlso pfd.yfer_ec2(i) > 0) Then a += pfd.afer_ec2(i)
        Next
        Return a
    End Function

    ''' <summary>Tensione limite dell'acciaio in esercizio: k3 fyk.</summary>
    Public Function limite_tens_acc(ByVal ic As Integer, ByVal fyk As Double) As Double
        Return If(NOR_nor = NormativaUsata.EC, NOR_EC_ltenc_k3, NOR_NTC_ltenc_k3) * fyk
    End Function

    ''' <summary>Tensione limite del calcestruzzo in esercizio: k1 fck (caratteristica) o k2 fck (quasi permanente).</summary>
    Public Function limite_tens_cls(ByVal ic As Integer, ByVal fck As Double) As Double
        Dim ec As Boolean = (NOR_nor = NormativaUsata.EC)
        If CAS1_tipo(ic) = tipo_cas.Quasi_Perm Then Return If(ec, NOR_EC_ltenc_k2, NOR_NTC_ltenc_k2) * fck
        Return If(ec, NOR_EC_ltenc_k1, NOR_NTC_ltenc_k1) * fck
    End Function

    ''' <summary>
    ''' Apertura limite delle fessure per la combinazione del caso ic e le condizioni ambientali
    ''' del lato di monte (0), di valle (1) del fusto o della fondazione (2).
    ''' </summary>
    Public Function limite_apertura_fessure(ByVal ic As Integer, ByVal lato As Integer) As Double
        Dim ec As Boolean = (NOR_nor = NormativaUsata.EC)
        Dim amb As Cond_Amb
        Select Case lato
            Case 0 : amb = If(ec, MAT1_EC_gen_CondAmb_fm, MAT1_NTC_gen_CondAmb_fm)
            Case 1 : amb = If(ec, MAT1_EC_gen_CondAmb_fv, MAT1_NTC_gen_CondAmb_fv)
            Case Else : amb = If(ec, MAT1_EC_gen_CondAmb_fo, MAT1_NTC_gen_CondAmb_fo)
        End Select
        Dim qp As Boolean = (CAS1_tipo(ic) = tipo_cas.Quasi_Perm)
        Select Case amb
            Case Cond_Amb.aggressivo
                If ec Then Return If(qp, NOR_EC_fessl_aggr_qper, NOR_EC_fessl_aggr_freq)
                Return If(qp, NOR_NTC_fessl_aggr_qper, NOR_NTC_fessl_aggr_freq)
            Case Cond_Amb.molto_aggressivo
                If ec Then Return If(qp, NOR_EC_fessl_moag_qper, NOR_EC_fessl_moag_freq)
                Return If(qp, NOR_NTC_fessl_moag_qper, NOR_NTC_fessl_moag_freq)
            Case Else
                If ec Then Return If(qp, NOR_EC_fessl_ordi_qper, NOR_EC_fessl_ordi_freq)
                Return If(qp, NOR_NTC_fessl_ordi_qper, NOR_NTC_fessl_ordi_freq)
        End Select
    End Function

End Module

''' <summary>Disegno della sezione del calcolatore: contorni, ferri e asse neutro.</summary>
Public Class DatiDisegnoPfdEC2

    Private m_origine As G2dPunto

    ''' <summary>Prepara il disegno della sezione di pfd con l'origine nel punto p.</summary>
    Public Sub PreparaPfdEC2(ByVal pfd As PfdEc2, ByVal dis As ICadDisegno, ByVal p As G2dPunto)
        m_origine = p
    End Sub

    ''' <summary>Disegna i contorni (y verso l'alto del disegno), i ferri con le loro tensioni e l'asse neutro.</summary>
    Public Sub DisegnaPfdEC2(ByVal pfd As PfdEc2, ByVal dis As ICadDisegno)
        For c As Integer = 0 To pfd.nrocon_ec2 - 1
            Dim pol As New G2dPoligono
            For v As Integer = 0 To pfd.nrover_ec2(c) - 1
                pol.Aggiungi(m_origine.Traslato(pfd.zsez_ec2(c, v), pfd.ysez_ec2(c, v)))
            Next
            dis.AggiungiPoligono(pol, "", Color.Black)
        Next
        Dim h As Double = Math.Max(pfd.utl_altezzaSezione_(), 1)
        For i As Integer = 0 To pfd.nrofer_ec2 - 1
            Dim r As Double = Math.Max(Math.Sqrt(pfd.afer_ec2(i) / Math.PI), h / 100)
            Dim p As G2dPunto = m_origine.Traslato(pfd.zfer_ec2(i), pfd.yfer_ec2(i))
            dis.AggiungiCerchio(p, r, "", If(pfd.utl_sigmaFerro_(i) > 0, Color.Red, Color.Blue))
        Next
        ' asse neutro: eps = 0 lungo la retta di deformazione
        Dim zmin As Double = pfd.Utl_zminver_(-1), zmax As Double = pfd.Utl_zmaxver_(-1)
        Dim e0 As Double = pfd.Ec2_epsela_(0, 0, 0), ey As Double = pfd.Ec2_epsela_(0, 0, 1) - e0, ez As Double = pfd.Ec2_epsela_(0, 1, 0) - e0
        If Math.Abs(ey) > 0.000000000001 Then
            dis.AggiungiSegmento(m_origine.Traslato(zmin, -(e0 + ez * zmin) / ey), m_origine.Traslato(zmax, -(e0 + ez * zmax) / ey), "", Color.Green)
        End If
    End Sub

End Class
End Namespace

Namespace MideVan
''' <summary>Verifiche del calcolatore di sezioni secondo le NTC 2008.</summary>
Public Module EstPCalSez

    ''' <summary>
    ''' Fessurazione (NTC08 C4.1.2.2.4, metodo della deformazione media): per la sezione di pfd
    ''' già risolta restituisce la deformazione media dell'acciaio teso esm e la distanza media
    ''' tra le fessure srm (apertura wk = 1.7 esm srm). False se nessun ferro è teso.
    ''' </summary>
    Public Function NTC08Fessurazione(ByVal pfd As p_calsez.pfd_classePrincipale.PfdEc2, ByVal mat As p_calsez.materialiCA08_funzioniedati.materiali08_dati, ByRef esm As Double, ByRef srm As Double) As Boolean
        esm = 0 : srm = 0
        If pfd.errore_ec2 <> 0 OrElse pfd.nrofer_ec2 = 0 Then Return False
        Dim smax As Double = 0, imax As Integer = -1
        For i As Integer = 0 To pfd.nrofer_ec2 - 1
            Dim s As Double = pfd.utl_sigmaFerro_(i)
            If s > smax Then smax = s : imax = i
        Next
        If imax < 0 Then Return False
        ' lato teso: quello del ferro più sollecitato
        Dim yt As Double = pfd.yfer_ec2(imax)
        Dim ymin As Double = pfd.Utl_yminver_(-1), ymax As Double = pfd.Utl_ymaxver_(-1)
        Dim h As Double = ymax - ymin
        Dim b As Double = pfd.Utl_zmaxver_(-1) - pfd.Utl_zminver_(-1)
        Dim lembo As Double = If(yt < 0.5 * (ymin + ymax), ymin, ymax)
        Dim ast As Double = 0, nt As Integer = 0
        For i As Integer = 0 To pfd.nrofer_ec2 - 1
            If Math.Abs(pfd.yfer_ec2(i) - yt) < 0.001 Then ast += pfd.afer_ec2(i) : nt += 1
        Next
        Dim fi As Double = Math.Sqrt(4 * pfd.afer_ec2(imax) / Math.PI)
        Dim copr As Double = Math.Max(Math.Abs(yt - lembo) - fi / 2, 0)
        Dim s_fer As Double = If(nt > 0, b / nt, b)
        Dim hef As Double = Math.Min(2.5 * Math.Abs(yt - lembo), h / 2)
        Dim rho As Double = ast / Math.Max(b * hef, 0.000001)
        Dim es As Double = mat.m82_esacc_()
        Dim fctm As Double = mat.m82_fctm_()
        Dim ae As Double = es / Math.Max(mat.m82_ecm_(), 1)
        Dim e1 As Double = (smax - 0.4 * fctm / rho * (1 + ae * rho)) / es
        esm = Math.Max(e1, 0.6 * smax / es)
        srm = 2 * (copr + s_fer / 10) + 0.4 * 0.125 * fi / rho
        Return True
    End Function

End Module
End Namespace
