Imports MideVan
Imports p_calsez

Partial Module VerificheStrGeo

    ''' <summary>
    ''' Calcola il momento resistente riferito all'asse baricentrale della scarpa specificata dall'indice.
    ''' Il momento può essere positio o negativo (verso le x negative o le y negative.) Il momento è relativo
    ''' al cs per pressoflessione e non viene tenuto conto dei pali. per il cs per scorrimento ci si riconduce alla
    ''' forza orizzontale da caricare sul masso.
    ''' </summary>
    Public Function CalcolaMomentoResistente(ByVal indpm As Integer, ByVal coosez As Double, _
                                             ByVal xoy As Integer, ByVal sxodx As Integer, _
                                             ByVal posoneg As Integer, ByVal indcas As Integer) As Double
        Dim b As Double
        Dim c As Double
        Dim h As Double
        Dim pic As PL9_info_fer
        Dim pis As PL9_info_fer
        Dim zic As Double
        Dim aic As Double
        ' The section and material objects are created on each call, so nothing carries over
        ' between calls.
        Dim pfd As New pfd_classePrincipale.PfdEc2(50, 100, 2, 4, 10)
        Dim mat As New materialiCA08_funzioniedati.materiali08_dati
        Dim coem As Integer
        Dim imic As Integer
        coem = 0
        Dim gef As Integer = 0
        ' gef is 1 only for a seismic load case with PL11_GerFon set. It reaches the section
        ' solver only on the NTC path; DM and EC always pass 0.
        If PL11_GerFon AndAlso PL2_sism(indcas) Then
            gef = 1
        End If
        pic = New PL9_info_fer
        pis = New PL9_info_fer
        ' A footing type other than quadrato or rettangolare leaves c and h at 0 and the bar data
        ' at their defaults.
        Select Case PL1_tipo_plinto(indpm)
            Case tipo_plinto.quadrato
                If xoy = 0 Then
                    c = PL1_pl_quad_B(PL1_puntat_plinto(indpm))
                    b = PL1_pl_quad_A(PL1_puntat_plinto(indpm))
                Else
                    c = PL1_pl_quad_A(PL1_puntat_plinto(indpm))
                    b = PL1_pl_quad_B(PL1_puntat_plinto(indpm))
                End If
                h = PL1_pl_quad_H(PL1_puntat_plinto(indpm))
                ' Argument 0 fills the bottom layer pic and argument 1 fills the top layer pis.
                ' Both use the axis argument 1 - xoy, the opposite of the section axis.
                FerriInPlintoQuad(PL1_puntat_plinto(indpm), coosez, 0, 1 - xoy, pic)
                FerriInPlintoQuad(PL1_puntat_plinto(indpm), coosez, 1, 1 - xoy, pis)
                If xoy = 0 Then
                    ' The steel areas are written to PL9_ver before either calculation path runs.
                    ' So every call updates the X or Y areas of the footing, even one that returns
                    ' 0.
                    PL9_ver(indpm).areaAccLungXinf = pic.m_afer
                    PL9_ver(indpm).areaAccLungXsup = pis.m_afer
                Else
                    PL9_ver(indpm).areaAccLungYinf = pic.m_afer
                    PL9_ver(indpm).areaAccLungYsup = pis.m_afer
                End If
            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    c = PL1_pl_rett_B(PL1_puntat_plinto(indpm))
                    b = PL1_pl_rett_A(PL1_puntat_plinto(indpm))
                Else
                    c = PL1_pl_rett_A(PL1_puntat_plinto(indpm))
                    b = PL1_pl_rett_B(PL1_puntat_plinto(indpm))
                End If
                h = PL1_pl_rett_H(PL1_puntat_plinto(indpm))
                FerriInPlintoRett(PL1_puntat_plinto(indpm), coosez, 0, 1 - xoy, pic)
                FerriInPlintoRett(PL1_puntat_plinto(indpm), coosez, 1, 1 - xoy, pis)
                If xoy = 0 Then
                    PL9_ver(indpm).areaAccLungXinf = pic.m_afer
                    PL9_ver(indpm).areaAccLungXsup = pis.m_afer
                Else
                    PL9_ver(indpm).areaAccLungYinf = pic.m_afer
                    PL9_ver(indpm).areaAccLungYsup = pis.m_afer
                End If
        End Select
        If posoneg = 0 Then
            imic = 1
        Else
            imic = -1
        End If
        ' Stocky footings skip the section analysis and use M = imic * As * f * 0.85 * z. With As
        ' = 10, f = 4000 and z = 50 this gives 10 * 4000 * 0.85 * 50 = 1,700,000, in the units of
        ' the inputs.
        If RisultatiPlintoTozzo(indpm, xoy, sxodx) Then
            zic = (h - pic.m_zmed)
            aic = pic.m_afer
            ' Only posoneg = 1 switches to the top layer. The sign imic, by contrast, comes from
            ' posoneg = 0 against any other value.
            If posoneg = 1 Then
                zic = pis.m_zmed
                aic = pis.m_afer
            End If
            ' DM uses the characteristic strength fyk, while EC and NTC use the design strength
            ' fyd. If no code flag is set, tens stays 0 and the returned moment is 0.
            Dim tens As Double = 0
            If PL5_DM_ok Then
                tens = PL4_DM_acc_fyk
            ElseIf PL5_EC_ok Then
                tens = PL4_EC_acc_fyd
            ElseIf PL5_NTC_ok Then
                tens = PL4_NTC_acc_fyd
            End If
            Return imic * aic * tens * 0.85 * zic
        Else
            ' If no code flag is set, or DM has neither SLU nor TA set, the function ends without
            ' a Return. It then yields 0, the default for Double.
            If PL5_DM_ok Then
                ' DM fixes the concrete strains at 0.002 and 0.0035 and the steel ratio at 1. It
                ' also passes the allowable steel stress in the slot where EC and NTC pass 2550.
                mat.m83_impostaMateriale(0, 0.000012, 16, PL4_DM_cls_gammac(0), PL4_DM_cls_descr(0), PL4_DM_cls_fck(0), 0.002, 0.0035, 0.85, 1, _
                                         2, PL4_DM_acc_gammaS, PL4_DM_acc_descr, PL4_DM_acc_fyk, PL4_DM_acc_E, 1, PL4_DM_acc_epsilonUD, 15, PL4_DM_acc_sigmaAmm)
                If PL4_DM_SLU_ok Then
                    ' On every code path the bottom layer is placed at pic.m_zmed and the top
                    ' layer at h - pis.m_zmed. The stocky branch above uses the complementary pair
                    ' h - pic.m_zmed and pis.m_zmed.
                    Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, imic, c, h, pic.m_zmed, pic.m_afer, h - pis.m_zmed, pis.m_afer, coem, 0, 0)
                ElseIf PL4_DM_TA_ok Then
                    Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettTA_(pfd, mat, imic, c, h, pic.m_zmed, pic.m_afer, h - pis.m_zmed, pis.m_afer, coem, 0)
                End If
            ElseIf PL5_EC_ok Then
                mat.m83_impostaMateriale(0, 0.000012, 16, PL4_EC_cls_gammac(0), PL4_EC_cls_descr(0), PL4_EC_cls_fck(0), PL4_EC_cls_epsilonC2(0), PL4_EC_cls_epsilonCu2(0), PL4_EC_cls_alfacc(0), 1, _
                                         2, PL4_EC_acc_gammaS, PL4_EC_acc_descr, PL4_EC_acc_fyk, PL4_EC_acc_E, PL4_EC_acc_fud / PL4_EC_acc_fyd, PL4_EC_acc_epsilonUD, 15, 2550)
                Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, imic, c, h, pic.m_zmed, pic.m_afer, h - pis.m_zmed, pis.m_afer, coem, 0, 0)
            ElseIf PL5_NTC_ok Then
                ' NTC classes 1 to 16 are predefined and passed zero based, with gammac 1.5 and
                ' fixed strains. Any other value uses index 16 with the user-entered concrete
                ' data. Index (0) selects the footing concrete; the lean concrete routine uses
                ' (1).
                If PL4_NTC_cls_tipoCls(0) >= 1 AndAlso PL4_NTC_cls_tipoCls(0) <= 16 Then
                    Select Case PL4_NTC_acc_tipoAcc
                        ' Steel types 1 and 2 are predefined and passed zero based with fixed
                        ' properties. Any other type uses index 2 with the user-entered steel data
                        ' and the ratio fud / fyd.
                        Case 1, 2
                            mat.m83_impostaMateriale(0, 0.000012, PL4_NTC_cls_tipoCls(0) - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85, 1, _
                                                     PL4_NTC_acc_tipoAcc - 1, 1.15, "Altro", 4500, 2000000, 1.15, 0.075, 15, 2550)
                        Case Else
                            mat.m83_impostaMateriale(0, 0.000012, PL4_NTC_cls_tipoCls(0) - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85, 1, _
                                                     2, PL4_NTC_acc_gammaS, PL4_NTC_acc_descr, PL4_NTC_acc_fyk, PL4_NTC_acc_E, PL4_NTC_acc_fud / PL4_NTC_acc_fyd, PL4_NTC_acc_epsilonUD, 15, 2550)
                    End Select
                Else
                    Select Case PL4_NTC_acc_tipoAcc
                        Case 1, 2
                            mat.m83_impostaMateriale(0, 0.000012, 16, PL4_NTC_cls_gammac(0), PL4_NTC_cls_descr(0), PL4_NTC_cls_fck(0), PL4_NTC_cls_epsilonC2(0), PL4_NTC_cls_epsilonCu2(0), PL4_NTC_cls_alfacc(0), 1, _
                                                     PL4_NTC_acc_tipoAcc - 1, 1.15, "Altro", 4500, 2000000, 1.15, 0.075, 15, 2550)
                        Case Else
                            mat.m83_impostaMateriale(0, 0.000012, 16, PL4_NTC_cls_gammac(0), PL4_NTC_cls_descr(0), PL4_NTC_cls_fck(0), PL4_NTC_cls_epsilonC2(0), PL4_NTC_cls_epsilonCu2(0), PL4_NTC_cls_alfacc(0), 1, _
                                                     2, PL4_NTC_acc_gammaS, PL4_NTC_acc_descr, PL4_NTC_acc_fyk, PL4_NTC_acc_E, PL4_NTC_acc_fud / PL4_NTC_acc_fyd, PL4_NTC_acc_epsilonUD, 15, 2550)
                    End Select
                End If
                Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, imic, c, h, pic.m_zmed, pic.m_afer, h - pis.m_zmed, pis.m_afer, coem, 0, gef)
            End If
        End If
    End Function

    ''' <summary>
    ''' Calcola il momento resistente del magrone riferito all'asse baricentrale della scarpa specificata dall'indice.
    ''' Il momento può essere positio o negativo (verso le x negative o le y negative). Il momento è relativo
    ''' al cs per pressoflessione e non viene tenuto conto dei pali. per il cs per scorrimento ci si riconduce alla
    ''' forza orizzontale da caricare sul magrone.
    ''' </summary>
    ''' <param name="indpm">Indice della scarpa</param>
    ''' <param name="coosez">Coordinata della sezione  (x o y) su cui calcolare il momento del cs.</param>
    ''' <param name="xoy">0= x, 1=y lungo cui è riferito coosez.</param>
    ''' <param name="posoneg">0 se positivo, -1 se negativo</param>
    ''' <returns>Momento resistente per pressoflessione</returns>
    ''' <remarks>La tensione del magrone è quella deklle barre di fondazione derivante dalle combinazioni agli
    ''' stati limite. In pratica verrà sviluppata la verifica solo su SLU.</remarks>
    Public Function CalcolaMomentoResistente_Magr(ByVal indpm As Integer, ByVal coosez As Double, _
                                                  ByVal xoy As Integer, ByVal posoneg As Integer) As Double
        Dim b As Double
        Dim c As Double
        Dim h As Double
        Dim fimag As Double
        Dim coem As Integer
        Dim impos As Integer

        Dim ind As Integer = PL1_puntat_plinto(indpm)
        Dim pfd As New pfd_classePrincipale.PfdEc2(50, 100, 2, 4, 10)
        Dim mat As New materialiCA08_funzioniedati.materiali08_dati

        Select Case PL1_tipo_plinto(indpm)
            Case tipo_plinto.quadrato
                If xoy = 0 Then
                    ' The lean concrete projects magrS_largh beyond each side of the footing. With
                    ' B = 200 and a projection of 10, c = 200 + 2 * 10 = 220.
                    c = PL1_pl_quad_B(ind) + 2 * PL1_pl_quad_magrS_largh(ind)
                    b = PL1_pl_quad_A(PL1_puntat_plinto(indpm)) + 2 * PL1_pl_quad_magrS_largh(ind)
                Else
                    c = PL1_pl_quad_A(ind) + 2 * PL1_pl_quad_magrS_largh(ind)
                    b = PL1_pl_quad_B(ind) + 2 * PL1_pl_quad_magrS_largh(ind)
                End If
                ' The depth is the lean concrete thickness, not the footing height.
                h = PL1_pl_quad_magrS_spess(ind)
            Case tipo_plinto.rettangolare
                If xoy = 0 Then
                    c = PL1_pl_rett_B(ind) + 2 * PL1_pl_rett_magrS_largh(ind)
                    b = PL1_pl_rett_A(ind) + 2 * PL1_pl_rett_magrS_largh(ind)
                Else
                    c = PL1_pl_rett_A(ind) + 2 * PL1_pl_rett_magrS_largh(ind)
                    b = PL1_pl_rett_B(ind) + 2 * PL1_pl_rett_magrS_largh(ind)
                End If
                h = PL1_pl_rett_magrS_spess(ind)
        End Select

        fimag = CalcolaFerriSMagrone(xoy, indpm)
        coem = 0
        ' Any nonzero posoneg gives a negative sign, so both 1 and -1 mean negative here.
        If posoneg = 0 Then
            impos = 1
        Else
            impos = -1
        End If
        ' Concrete data use index 1, the lean concrete entries. The function returns 0 when no
        ' code flag is set, or when DM has neither SLU nor TA set.
        If PL5_DM_ok Then
            mat.m83_impostaMateriale(0, 0.000012, 16, PL4_DM_cls_gammac(1), PL4_DM_cls_descr(1), PL4_DM_cls_fck(1), 0.002, 0.0035, 0.85, 1, _
                                     2, PL4_DM_acc_gammaS, PL4_DM_acc_descr, PL4_DM_acc_fyk, PL4_DM_acc_E, 1, PL4_DM_acc_epsilonUD, 15, PL4_DM_acc_sigmaAmm)
            If PL4_DM_SLU_ok Then
                ' Only the bottom layer carries steel, with area fimag at depth 5; the top layer
                ' is passed with zero area. The seismic argument is always 0 in this routine.
                Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, impos, c, h, 5, fimag, 5, 0, coem, 0, 0)
            ElseIf PL4_DM_TA_ok Then
                Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettTA_(pfd, mat, impos, c, h, 5, fimag, 5, 0, coem, 0)
            End If
        ElseIf PL5_EC_ok Then
            mat.m83_impostaMateriale(0, 0.000012, 16, PL4_EC_cls_gammac(1), PL4_EC_cls_descr(1), PL4_EC_cls_fck(1), PL4_EC_cls_epsilonC2(1), PL4_EC_cls_epsilonCu2(1), PL4_EC_cls_alfacc(1), 1, _
                                     2, PL4_EC_acc_gammaS, PL4_EC_acc_descr, PL4_EC_acc_fyk, PL4_EC_acc_E, PL4_EC_acc_fud / PL4_EC_acc_fyd, PL4_EC_acc_epsilonUD, 15, 2550)
            Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, impos, c, h, 5, fimag, 5, 0, coem, 0, 0)
        ElseIf PL5_NTC_ok Then
            If PL4_NTC_cls_tipoCls(1) >= 1 AndAlso PL4_NTC_cls_tipoCls(1) <= 16 Then
                Select Case PL4_NTC_acc_tipoAcc
                    Case 1, 2
                        mat.m83_impostaMateriale(0, 0.000012, PL4_NTC_cls_tipoCls(1) - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85, 1, _
                                                 PL4_NTC_acc_tipoAcc - 1, 1.15, "Altro", 4500, 2000000, 1.15, 0.075, 15, 2550)
                    Case Else
                        mat.m83_impostaMateriale(0, 0.000012, PL4_NTC_cls_tipoCls(1) - 1, 1.5, "Altro", 230, 0.002, 0.0035, 0.85, 1, _
                                                 2, PL4_NTC_acc_gammaS, PL4_NTC_acc_descr, PL4_NTC_acc_fyk, PL4_NTC_acc_E, PL4_NTC_acc_fud / PL4_NTC_acc_fyd, PL4_NTC_acc_epsilonUD, 15, 2550)
                End Select
            Else
                Select Case PL4_NTC_acc_tipoAcc
                    Case 1, 2
                        mat.m83_impostaMateriale(0, 0.000012, 16, PL4_NTC_cls_gammac(1), PL4_NTC_cls_descr(1), PL4_NTC_cls_fck(1), PL4_NTC_cls_epsilonC2(1), PL4_NTC_cls_epsilonCu2(1), PL4_NTC_cls_alfacc(1), 1, _
                                                 PL4_NTC_acc_tipoAcc - 1, 1.15, "Altro", 4500, 2000000, 1.15, 0.075, 15, 2550)
                    Case Else
                        mat.m83_impostaMateriale(0, 0.000012, 16, PL4_NTC_cls_gammac(1), PL4_NTC_cls_descr(1), PL4_NTC_cls_fck(1), PL4_NTC_cls_epsilonC2(1), PL4_NTC_cls_epsilonCu2(1), PL4_NTC_cls_alfacc(1), 1, _
                                                 2, PL4_NTC_acc_gammaS, PL4_NTC_acc_descr, PL4_NTC_acc_fyk, PL4_NTC_acc_E, PL4_NTC_acc_fud / PL4_NTC_acc_fyd, PL4_NTC_acc_epsilonUD, 15, 2550)
                End Select
            End If
            Return calcoli_CA.calcoliFacilitatiCA.CA3_pfRettaMomRotSezRettSLU_(pfd, mat, impos, c, h, 5, fimag, 5, 0, coem, 0, 0)
        End If
    End Function

    ''' <summary>
    ''' Calcola la tensione sulle barre della scarpa che verrà poi utilizzata per calcolare il momento resistente.
    ''' La sezione utilizzata è quella dello sviluppo del perimetro della fondazione. le coordinate del perimetro
    ''' verranno memorizzate in PL9_info_ver(indvet).con_pl_perimetro. Lo spostamento calcolato come rapporto tra
    ''' tensione e modulo deformazione è quello del terreno. Si suppone quindi, per poter calcolare la tensione, che
    ''' la rigidezza della fondazione sia infinita, cioè indeformabile. Inoltre si suppone che la fondazione sia in
    ''' grado di trasmettere solo sforzi di compressione al terreno e non di trazione. Se al momento di risolvere un
    ''' passo di carico la fondazione si solleva non c'è più corrispondenza (a meno che non ci siano i pali, ma anche
    ''' in questo caso...) e quindi non sarebbe possibile calcolare la tensione. In questo caso viene impostata una
    ''' tensione nulla per tutta la sezione. Unica eccezione è costituita dal fatto che si è in presenza di sismica con
    ''' criterio compressione minima al suolo. In questo caso valori lievemete negativi sono ammessi (...è appunto sismica).
    ''' </summary>
    ''' <param name="msg">Serve per mandare eventuali messaggi.</param>
    ''' <remarks>La procedura è basata sull'ipotesi di utilizzare una sola sezione cioè nella pratica una scarpa. Il program
    ''' mma prevde di utilizzare più sezioni. per cui si costruisce una matrice di una sola sezione assegnando un indic</remarks>
    Public Sub CalcolaSigma_SuMagrone(ByVal msg As IMsgEsecuzione)
        ' Without a load case nothing is computed, and every footing keeps its previous results
        ' and flags.
        If PL2_cascar_num = 0 Then
            msg.ErrAscoltatore.Errore("Creare almeno un caso di carico.", g_dp.TitoloProg, MideVan.Err.LivelloErrore.Grave)
            Exit Sub
        End If
        Dim i As Integer
        Dim j As Integer
        Dim num_sez_automatiche As Integer

        For i = 0 To PL1_n_plinti - 1
            ' Footings of type nessuno are marked not calculated and never get a section.
            If PL1_tipo_plinto(i) = tipo_plinto.nessuno Then
                PL9_ver(i).con_calcolata = False
                Continue For
            End If
            'estraggo dalle informazioni circa la verifica a schiacciamento il sistema di riferimento in x, y di ogni vertice del perimetro della fondazione
            Dim p() As G2dPunto = PL9_ver(i).pm_vp
            Dim sezc As New pfd_classePrincipale.PfdEc2(p.Length + 1, 1, 1, 1, 3)
            sezc.Utl_InserMaterElastCompress(-0.01, 300000, -2, "elastico_solocompressione")
            'scrivo il perimetro  della fondazione come sezione
            sezc.nrocon_ec2 = 1
            sezc.punmaa_ec2(0) = 0
            sezc.defima_ec2(0, 1) = 0
            sezc.defima_ec2(0, 2) = 0
            sezc.defima_ec2(0, 3) = 0
            sezc.nrover_ec2(0) = p.Length
            sezc.zsez_ec2(0, 0) = p(0).x
            sezc.ysez_ec2(0, 0) = p(0).y
            ' Every vertex after the first is copied in reverse order, which reverses the winding
            ' of the perimeter. With four vertices the section reads p(0), p(3), p(2), p(1), and
            ' then p(0) again as the closing point.
            For j = 1 To p.Length - 1
                sezc.zsez_ec2(0, j) = p(p.Length - j).x
                sezc.ysez_ec2(0, j) = p(p.Length - j).y
            Next
            ' The closing point repeats the first vertex at index p.Length. That is why the
            ' section was sized p.Length + 1, while nrover_ec2 counts only the p.Length real
            ' vertices.
            sezc.zsez_ec2(0, p.Length) = sezc.zsez_ec2(0, 0)
            sezc.ysez_ec2(0, p.Length) = sezc.ysez_ec2(0, 0)
            sezc.npnt_ec2 = 1
            ' The section reference point is set to the footing position.
            sezc.zsn_ec2 = PL1_x_plinto(i)
            sezc.ysn_ec2 = PL1_y_plinto(i)
            num_sez_automatiche = 0
            Select Case PL1_tipo_plinto(i)
                Case tipo_plinto.quadrato
                    num_sez_automatiche = PL10_quad_num_paliplinto(PL1_puntat_plinto(i))
                Case tipo_plinto.rettangolare
                    num_sez_automatiche = PL10_rett_num_paliplinto(PL1_puntat_plinto(i))
            End Select
            ' Footings on piles are not solved. They are marked stable and calculated, with four
            ' stresses of 0.0001 and ic = is = 0. con_pl_def is not assigned on this path and
            ' keeps whatever it held before.
            If num_sez_automatiche > 0 Then
                PL9_ver(i).con_pl_stab = True
                PL9_ver(i).con_pl_sig = New Double() {0.0001, 0.0001, 0.0001, 0.0001}
                PL9_ver(i).con_pl_ic = 0
                PL9_ver(i).con_pl_is = 0
                PL9_ver(i).con_calcolata = True
            Else
                Dim ic As Integer
                Dim [is] As Integer
                Dim stab As Boolean
                Dim tens() As Double
                ' The deformation array holds one entry per perimeter vertex.
                Dim def() As Double = New Double(p.Length - 1) {}
                tens = CalcolaSigmaPunto(i, sezc, p, msg, ic, [is], stab, def)
                PL9_ver(i).con_pl_stab = stab
                PL9_ver(i).con_pl_sig = tens
                PL9_ver(i).con_pl_def = def
                PL9_ver(i).con_pl_ic = ic
                PL9_ver(i).con_pl_is = [is]
                PL9_ver(i).con_calcolata = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calcola la tensione sulle barre del magrone considerato come "terreno" di fondazione che verrà poi utilizzata 
    ''' per calcolare il momento resistente a trazione.
    ''' La sezione utilizzata è quella dello sviluppo del perimetro del magrone. Le coordinate del perimetro
    ''' verranno memorizzate in PL9_info_ver(indvet).con_pl_perimetro. Lo spostamento calcolato come rapporto tra
    ''' tensione e modulo deformazione è quello del terreno. Si suppone quindi, per poter calcolare la tensione, che
    ''' la rigidezza della fondazione sia infinita, cioè indeformabile. Inoltre si suppone che la fondazione sia in
    ''' grado di trasmettere solo sforzi di compressione al terreno e non di trazione. Se al momento di risolvere un
    ''' passo di carico la fondazione si solleva non c'è più corrispondenza (a meno che non ci siano i pali, ma anche
    ''' in questo caso...) e quindi non sarebbe possibile calcolare la tensione. In questo caso viene impostata una
    ''' tensione nulla per tutta la sezione. Unica eccezione è costituita dal fatto che si è in presenza di sismica con
    ''' criterio compressione minima al suolo. In questo caso valori lievemete negativi sono ammessi (...è appunto sismica).
    ''' </summary>
    ''' <param name="msg">Serve per mandare eventuali messaggi.</param>
    ''' <remarks>La procedura è basata sull'ipotesi di utilizzare una sola sezione cioè nella pratica una scarpa. Il program
    ''' mma prevede di utilizzare più sezioni. per cui si costruisce una matrice di una sola sezione assegnando un indice.
    ''' La procedura è relativa al magrone e sfrutta il modulo di deformazione del magrone per risalire alla deformazione.
    ''' Questa procedura salva il valore dello schiacciamento che verrà poi utilizzato per il calcolo del ribaltamento. Si
    ''' deve tener presente che questa procedura va bene sempre, in quanto il magrone può essere fatto sicuramente resistere
    ''' a compressione mentre nel caso del ribaltamento prevale il terreno. Ai fini del ribaltamento invece, poichè il plinto
    ''' può venir sollevato ma non può trasmettere sforzi a trazione (se non per il peso proprio...), bisogna calcolare le
    ''' pressioni per combinazioni "favorevoli" e cioè un piano che non causa scollamento. Non trovando un piano che si possa
    ''' definire calcolato in modo rigoroso si è deciso di prendere come piano di confronto quello del terreno. Ciò lo si fa
    ''' salvando il valore calcolato in con_pl_sig, con_pl_stab, con_pl_ic, con_pl_is e poi ripiazzando in con_pl_sig pressioni
    ''' più basse. Queste pressioni sono ottenute dividendo lo schiacciamento del magrone per il modulo di deformazione del
    ''' terreno. Questo per scongiurare il caso in cui la big rigidezza del plinto fa si che si siano pressioni elevatissime
    ''' in punta di plinto anche senza efferfi scollamento. In sostanza sembra che per plinto a deformazione flessionale
    ''' infinita ci siano sempre scollamenti (anche se forse...) e per evitare il caso di stato tensoflessionale con solo punta
    ''' compressa il fatto di usare il terreno dovrebbe scongiurare ribaltamenti esagerati.
    ''' </remarks>
    Public Sub CalcolaSigma_SuTerreno(ByVal msg As IMsgEsecuzione)
        ' Without a load case neither the _magr nor the _magr_geo results are touched.
        If PL2_cascar_num = 0 Then
            msg.ErrAscoltatore.Errore("Creare almeno un caso di carico.", g_dp.TitoloProg, MideVan.Err.LivelloErrore.Grave)
            Exit Sub
        End If
        Dim ii As Integer
        Dim jj As Integer
        Dim num_sez_automatiche As Integer

        For ii = 0 To PL1_n_plinti - 1
            If PL1_tipo_plinto(ii) = tipo_plinto.nessuno Then
                PL9_ver(ii).con_calcolata = False
                Continue For
            End If
            'estraggo dalle informazioni circa la verifica a schiacciamento il sistema di riferimento in x, y di ogni vertice del perimetro della fondazione
            Dim p() As G2dPunto = PL9_ver(ii).pm_vp_magr
            Dim sezc As New pfd_classePrincipale.PfdEc2(p.Length + 1, 1, 1, 1, 3)
            sezc.Utl_InserMaterElastCompress(-0.01, 300000, -2, "elastico_solocompressione")
            'scrivo il perimetro  della fondazione come sezione
            sezc.nrocon_ec2 = 1
            sezc.punmaa_ec2(0) = 0
            sezc.defima_ec2(0, 1) = 0
            sezc.defima_ec2(0, 2) = 0
            sezc.defima_ec2(0, 3) = 0
            sezc.nrover_ec2(0) = p.Length
            sezc.zsez_ec2(0, 0) = p(0).x
            sezc.ysez_ec2(0, 0) = p(0).y
            ' Vertices after the first are copied in reverse, as in CalcolaSigma_SuMagrone. Four
            ' vertices give p(0), p(3), p(2), p(1), and then p(0) closes the section.
            For jj = 1 To p.Length - 1
                sezc.zsez_ec2(0, jj) = p(p.Length - jj).x
                sezc.ysez_ec2(0, jj) = p(p.Length - jj).y
            Next
            sezc.zsez_ec2(0, p.Length) = sezc.zsez_ec2(0, 0)
            sezc.ysez_ec2(0, p.Length) = sezc.ysez_ec2(0, 0)
            sezc.npnt_ec2 = 1
            sezc.zsn_ec2 = PL1_x_plinto(ii)
            sezc.ysn_ec2 = PL1_y_plinto(ii)
            num_sez_automatiche = 0
            Select Case PL1_tipo_plinto(ii)
                Case tipo_plinto.quadrato
                    num_sez_automatiche = PL10_quad_num_paliplinto(PL1_puntat_plinto(ii))
                Case tipo_plinto.rettangolare
                    num_sez_automatiche = PL10_rett_num_paliplinto(PL1_puntat_plinto(ii))
            End Select
            ' ic, is and stab are shared by both solver calls below. Each set of results is copied
            ' into PL9_ver right after its own call, before the next call reuses these variables.
            Dim ic As Integer
            Dim [is] As Integer
            Dim stab As Boolean
            Dim tens() As Double
            Dim tensu() As Double
            ' Piled footings get the same fixed result as in CalcolaSigma_SuMagrone, for both the
            ' _magr and the _magr_geo sets.
            If num_sez_automatiche > 0 Then
                PL9_ver(ii).con_pl_stab_magr = True
                PL9_ver(ii).con_pl_sig_magr = New Double() {0.0001, 0.0001, 0.0001, 0.0001}
                PL9_ver(ii).con_pl_ic_magr = 0
                PL9_ver(ii).con_pl_is_magr = 0
                PL9_ver(ii).con_calcolata_magr = True
            Else
                tens = CalcolaSigmaPunto_Magr(ii, sezc, p, msg, ic, [is], stab)
                PL9_ver(ii).con_pl_stab_magr = stab
                PL9_ver(ii).con_pl_sig_magr = tens
                PL9_ver(ii).con_pl_ic_magr = ic
                PL9_ver(ii).con_pl_is_magr = [is]
                PL9_ver(ii).con_calcolata_magr = True
            End If

            If num_sez_automatiche > 0 Then
                PL9_ver(ii).con_pl_stab_magr_geo = True
                PL9_ver(ii).con_pl_sig_magr_geo = New Double() {0.0001, 0.0001, 0.0001, 0.0001}
                PL9_ver(ii).con_pl_ic_magr_geo = 0
                PL9_ver(ii).con_pl_is_magr_geo = 0
                PL9_ver(ii).con_calcolata_magr_geo = True
            Else
                ' The _geo set is solved on the same section sezc and perimeter p, and is stored
                ' apart from the _magr set.
                tensu = CalcolaSigmaPunto_Magr_geo(ii, sezc, p, msg, ic, [is], stab)
                PL9_ver(ii).con_pl_stab_magr_geo = stab
                PL9_ver(ii).con_pl_sig_magr_geo = tensu
                PL9_ver(ii).con_pl_ic_magr_geo = ic
                PL9_ver(ii).con_pl_is_magr_geo = [is]
                PL9_ver(ii).con_calcolata_magr_geo = True
            End If
        Next
    End Sub

End Module
