''' <summary>
''' Holds the concrete and steel properties of one section and derives from them the strengths,
''' strain limits and stress-strain laws used in limit-state and allowable-stress calculations. The
''' constructor loads defaults through m83_impostaMateriale, which can also be called again with a
''' full custom set. A concrete class index m81_puncla of 15 or less takes rck and the name from the
''' m85_ tables and derives the other concrete values from rck, while a higher index switches to the
''' user fields. A steel type below 2 uses fixed constants, and type 2 or above uses the user steel
''' fields. The getters call one another and cache nothing, so every design value and stress
''' reflects the fields at the moment of the call.
''' </summary>
Public Class materiali08_dati
    ''' <summary>
    ''' Tolerance used both as slack in class lookups and as a near-zero guard on divisors; a
    ''' guarded divisor at or below it makes the design getters return 1 instead of dividing.
    ''' </summary>
    Const NULLOLOC_generico As Double = 0.000001
    Public m81_ambiente As Integer  'ambiente 
    Public m81_alfa As Double       'coef dilataz termico
    ''' <summary>
    ''' Slopes applied past the ultimate strain in the limit-state diagrams, so stress keeps growing
    ''' instead of staying flat or dropping: EoltreLimiteCLS for concrete and EoltreLimiteACC for
    ''' steel.
    ''' </summary>
    Public m81_EoltreLimiteCLS As Double = 40000
    Public m81_EoltreLimiteACC As Double = 65000
    'dati cls
    Public m81_puncla As Integer  'punto classe 
    Public m81_ClADes As String
    Public m81_ClAfck As Double     'resist caratteristica cls (SOLO NON SIA DEFINITA NELLE NORME (generico)
    Public m81_ClAec2 As Double   'def unitaria epsilon c2
    Public m81_ClAecu As Double   'def unitaria epsilon cu
    Public m81_ClAgammaC As Double      'coef parziale di sicurezza per cls
    Public m81_alfacc As Double    'coef riduttivo resistenza a compressione
    Public m81_cmin As Double       'copriferro minimo
    'dati acciaio
    Public m81_TipAcc As Integer    'tipoacciaio o basso sviluppo o alto
    ''' <summary>
    ''' Ratio of tensile to yield strength per steel type, read by m82_kacc_ as
    ''' m81_AccK(m81_TipAcc).
    ''' </summary>
    Public m81_AccK(2) As Double
    Public m81_AcADes As String        'descrizione acciaio
    Public m81_AcAfyk As Double     'tensione di snervamento acciaio (generico)
    Public m81_AcAEs As Double      'modulo elastico acciaio
    Public m81_AcAEuk As Double     'defromazione ultima acciaio
    Public m81_AcAgammaS As Double  'coefficiente parziale sicurezza acciaio
    Public m81_AcAomog As Double    'coefficiente di omogeneizzazione in tensioni ammissibili
    Public m81_AcASammTA As Double  'sigma ammissibile per in tensioni ammissibili (acciaio armonico?)

    Sub New()
        ' Every field is filled with defaults here, so the getters never read unset values.
        m83_impostaMateriale()
    End Sub
    'valori di default
    Public Sub m83_impostaMateriale(Optional ambiente As Integer = 0, _
                Optional alfa As Double = 0.000012, _
                Optional puncla As Integer = 5, _
                Optional gammac As Double = 1.5, _
                Optional ClADes As String = "Altro", _
                Optional ClAfck As Double = 230, _
                Optional ClAec2 As Double = 0.002, _
                Optional ClAecu As Double = 0.0035, _
                Optional alfacc As Double = 0.85, _
                Optional cmin As Double = 1, _
                Optional TipAcc As Integer = 1, _
                Optional AcAgammaS As Double = 1.15, _
                Optional AcADes As String = "Altro", _
                Optional AcAfyk As Double = 4500, _
                Optional AcAEs As Double = 2000000, _
                Optional AcAK As Double = 1.15, _
                Optional AcAEuk As Double = 0.075, _
                Optional AcAomog As Double = 15, _
                Optional AcASammTA As Double = 2550 _
                )
        m81_ambiente = ambiente
        m81_alfa = alfa
        m81_puncla = puncla
        m81_ClAgammaC = gammac
        m81_ClADes = ClADes
        m81_ClAfck = ClAfck
        m81_ClAec2 = ClAec2
        m81_ClAecu = ClAecu
        m81_alfacc = alfacc
        m81_cmin = cmin
        m81_TipAcc = TipAcc
        m81_AcAgammaS = AcAgammaS
        m81_AcADes = AcADes
        m81_AcAfyk = AcAfyk
        m81_AcAEs = AcAEs
        ' Types 0 and 1 get fixed ratios on every call, and only slot 2 follows the AcAK argument.
        m81_AccK(0) = 1.05
        m81_AccK(1) = 1.15
        m81_AccK(2) = AcAK
        m81_AcAEuk = AcAEuk
        m81_AcAomog = AcAomog
        m81_AcASammTA = AcASammTA
    End Sub
    ''' <summary>
    ''' Returns the index just before the first table class whose rck exceeds the input by more than
    ''' the tolerance. Input below class 1 gives 0, and input at or above every class's rck leaves
    ''' the fallback 4.
    ''' </summary>
    Public Function m83_punclaDaRck_(rck As Double) As Integer
        Dim pspla, c As Integer
        c = 4
        For pspla = 1 To 15
            If rck < m82_rck_(pspla) - NULLOLOC_generico Then
                c = pspla - 1
                Exit For
            End If
        Next
        Return c
    End Function
    ''' <summary>
    ''' Same search on fck, where each class's fck is its table rck times 0.83.
    ''' </summary>
    Public Function m83_punclaDafck_(fck As Double) As Integer
        Dim pspla, c As Integer
        c = 4
        For pspla = 1 To 15
            If fck < m82_fck_(pspla) - NULLOLOC_generico Then
                c = pspla - 1
                Exit For
            End If
        Next
        Return c
    End Function
    Public Function m82_AmbienDes_() As String
        ' Any value other than 0 or 1 falls through to the last description.
        If m81_ambiente = 0 Then
            Return "ordinario"
        ElseIf m81_ambiente = 1 Then
            Return "aggressivo"
        End If
        Return "molto aggressivo"
    End Function
    Public Function m82_Ambiente_() As Integer
        Return m81_ambiente
    End Function

    Public Function m82_NomCla_(Optional pcla As Integer = -1) As String
        If pcla = -1 Then
            pcla = m81_puncla
        End If
        Return m85_NomCla_(pcla)
    End Function
    Public Function m82_NomAcc_(Optional pacc As Integer = -1) As String
        If pacc = -1 Then
            pacc = m81_TipAcc
        End If
        Return m85_NomAcc_(pacc)
    End Function
    'proprietà comuni (CLS)
    Public Function m82_rck_(Optional pcla As Integer = -1) As Double
        If pcla = -1 Then
            pcla = m81_puncla
        End If
        ' A class above 15 has no table rck, so it is back-computed from the user fck. For
        ' example, ClAfck 230 gives 230 / 0.83, about 277.1. m82_fck_(-1) reads m81_puncla, not
        ' pcla.
        If pcla > 15 Then
            Return m82_fck_(-1) / 0.83
        Else
            Return m85_rck_(pcla)
        End If
    End Function
    Public Function m82_ec2_() As Double
        Dim rsp As Double
        ' Classes up to 10 use a fixed strain. Classes 11 to 15 use a power law of fck / 10, and
        ' the user value applies above 15.
        If m81_puncla <= 10 Then
            rsp = 0.002
        ElseIf m81_puncla <= 15 Then
            ' For example, fck 600 gives 0.002 + 0.000085 × 10^0.53, about 0.002288.
            rsp = 0.002 + 0.000085 * ((m82_fck_(-1) / 10 - 50) ^ 0.53)
            rsp = Math.Round(rsp, 6)
        Else
            rsp = m81_ClAec2
        End If
        Return rsp
    End Function
    Public Function m82_ecu_() As Double
        Dim rsp As Double
        If m81_puncla <= 10 Then
            rsp = 0.0035
        ElseIf m81_puncla <= 15 Then
            ' For example, fck 600 gives 0.0026 + 0.035 × 0.3^4, about 0.00288.
            rsp = 0.0026 + 0.035 * ((90 - m82_fck_(-1) / 10) / 100) ^ 4
            rsp = Math.Round(rsp, 6)
        Else
            rsp = m81_ClAecu
        End If
        Return rsp
    End Function
    Public Function m82_gammac_() As Double
        ' Table classes ignore the stored gamma and always use 1.5.
        If m81_puncla <= 15 Then
            Return 1.5
        End If
        Return m81_ClAgammaC
    End Function
    Public Function m82_alfacc_() As Double
        If m81_puncla <= 15 Then
            Return 0.85
        End If
        Return m81_alfacc
    End Function
    Public Function m82_fck_(Optional pcla As Integer = -1) As Double
        If pcla = -1 Then
            pcla = m81_puncla
        End If
        ' Table classes tie fck to rck by the fixed 0.83 ratio, and m82_rck_ uses the same ratio
        ' in reverse above class 15.
        If pcla < 16 Then
            Return m82_rck_(pcla) * 0.83
        End If
        Return m81_ClAfck
    End Function
    'proprietà acciaio
    Public Function m82_fyk_() As Double
        ' Types 0 and 1 share these fixed values, and only type 2 or above reads the user fields.
        If m81_TipAcc < 2 Then
            Return 4500
        End If
        Return m81_AcAfyk
    End Function
    Public Function m82_SammAccTA_() As Double
        If m81_TipAcc < 2 Then
            Return 2550
        End If
        Return m81_AcASammTA
    End Function
    Public Function m82_omog_() As Double
        If m81_TipAcc < 2 Then
            Return 15
        End If
        Return m81_AcAomog
    End Function
    Public Function m82_ftk_() As Double
        ' Characteristic tensile strength. For type 1 this is 4500 × 1.15 = 5175.
        Return m82_fyk_() * m82_kacc_()
    End Function
    'resist design
    Public Function m82_fyd_() As Double
        ' fyd = fyk / gamma_s. For type 1 this is 4500 / 1.15, about 3913.
        If m82_gsacc_() > NULLOLOC_generico Then
            Return m82_fyk_() / m82_gsacc_()
        End If
        Return 1
    End Function
    Public Function m82_ftd_() As Double
        If m82_gsacc_() > NULLOLOC_generico Then
            Return m82_ftk_() / m82_gsacc_()
        End If
        Return 1
    End Function
    Public Function m82_fud_() As Double
        Dim s As Double = m82_gsacc_()
        If s < NULLOLOC_generico Then Return 1
        ' Interpolates between (eyd, fyk) and (euk, ftk) at eud and then divides by gamma_s. The
        ' result equals the hardening branch of m86_SigmaAcciaioDaEpsilonSL_ at eud, so the
        ' diagram stays continuous there. For type 1 it is about 4440.
        Dim rsp As Double = m82_ftk_() * (m82_eudacc_() - m82_eydacc_()) + m82_fyk_() * (m82_eukacc_() - m82_eudacc_())
        rsp = rsp / (m82_eukacc_() - m82_eydacc_()) / s
        Return rsp
    End Function
    Public Function m82_kacc_() As Double
        ' Indexed by steel type, so a type outside 0..2 throws. m83_impostaMateriale sets 1.05 for
        ' type 0, 1.15 for type 1 and AcAK for the other steel.
        Return m81_AccK(m81_TipAcc)
    End Function
    'others 
    Public Function m82_gsacc_() As Double
        If m81_TipAcc < 2 Then
            Return 1.15
        End If
        Return m81_AcAgammaS
    End Function
    Public Function m82_esacc_() As Double
        If m81_TipAcc < 2 Then
            Return 2100000
        End If
        Return m81_AcAEs
    End Function
    Public Function m82_eukacc_() As Double
        ' Type 0 gets the smaller ultimate strain, type 1 gets 0.075, and higher types use the
        ' user value.
        If m81_TipAcc < 1 Then
            Return 0.025
        ElseIf m81_TipAcc < 2 Then
            Return 0.075
        End If
        Return m81_AcAEuk
    End Function
    Public Function m82_eudacc_() As Double
        ' Design ultimate strain is 90% of the characteristic one, so type 1 gives 0.0675.
        Return m82_eukacc_() * 0.9
    End Function
    Public Function m82_eydacc_() As Double
        ' Yield strain at design stress. For type 1 this is 3913 / 2100000, about 0.00186.
        If m82_esacc_() > NULLOLOC_generico Then
            Return m82_fyd_() / m82_esacc_()
        End If
        Return 1
    End Function
    Public Function m82_fcd_() As Double
        If m82_gammac_() < NULLOLOC_generico Then
            Return 1
        End If
        ' For example, the defaults with class above 15 give 230 × 0.85 / 1.5, about 130.3.
        Return m82_fck_() * m82_alfacc_() / m82_gammac_()
    End Function
    Public Function m82_SammClsRara_() As Double
        Return 0.6 * m82_fck_()
    End Function
    Public Function m82_SammClsTA_() As Double
        ' Linear in rck around 150. For example, rck 250 gives 60 + 100 / 4 = 85.
        Return 60 + ((m82_rck_(-1) - 150) / 4)
    End Function
    Public Function m82_TauC0TA_() As Double
        ' For example, rck 250 gives 4 + 100 / 75, about 5.33.
        Return 4 + ((m82_rck_(-1) - 150) / 75)
    End Function

    Public Function m82_TauC1TA_() As Double
        ' For example, rck 250 gives 14 + 100 / 35, about 16.86.
        Return 14 + ((m82_rck_(-1) - 150) / 35)
    End Function
    Public Function m82_TauBTA_() As Double
        Return m82_TauC0TA_() * 3
    End Function

    Public Function m82_SammClsQp_() As Double
        Return 0.45 * m82_fck_()
    End Function
    Public Function m82_SammAccRara_() As Double
        Return 0.8 * m82_fyk_()
    End Function
    Public Function m82_fbdese_() As Double
        Return m82_fbd_()
    End Function
    Public Function m82_WdFrequenteMax_() As Double
        ' Environment 0 takes w3 and 1 takes w2, and any other value takes w1. The quasi-permanent
        ' limit below is one step stricter for environments 0 and 1.
        If m82_Ambiente_() = 0 Then
            Return m81_fessura_w3
        ElseIf m82_Ambiente_() = 1 Then
            Return m81_fessura_w2
        End If
        Return m81_fessura_w1
    End Function
    Public Function m82_WdQPMax_() As Double
        If m82_Ambiente_() = 0 Then
            Return m81_fessura_w2
        ElseIf m82_Ambiente_() = 1 Then
            Return m81_fessura_w1
        End If
        Return m81_fessura_w1
    End Function
    '===========================================
    Public Function m82_fcm_() As Double
        Return m82_fck_() + 80
    End Function
    Public Function m82_fctm_() As Double
        Dim rsp As Double
        Dim fck As Double = m82_fck_()
        ' Both branches divide by 10 before the formula and multiply the result by 10, so the
        ' formula works in a unit ten times the stored one. For example, fck 250 gives 10 × 0.3 ×
        ' 25^(2/3), about 25.6.
        If fck <= 500 Then
            rsp = 10 * (0.3 * ((m82_fck_() / 10) ^ (2 / 3)))
        Else
            ' Above fck 500 a logarithmic law of the mean strength fcm replaces the power law.
            rsp = 2.12 * 10 * Math.Log(1 + m82_fcm_() / 10 / 10)
        End If
        Return rsp
    End Function
    Public Function m82_fcfm_() As Double
        Return m82_fctm_() * 1.2
    End Function
    Public Function m82_fbk_() As Double
        ' Bond strength chain: fbk = 2.25 × 0.7 × fctm, which is then divided by gamma_c in
        ' m82_fbd_ and by a further 1.5 in m82_fbtd_.
        Return 2.25 * m82_fctk_()
    End Function
    Public Function m82_fbd_() As Double
        If m82_gammac_() < NULLOLOC_generico Then
            Return 1
        End If
        Return m82_fbk_() / m82_gammac_()
    End Function
    Public Function m82_fbtd_() As Double
        Return m82_fbd_() / 1.5
    End Function
    Public Function m82_ecm_() As Double
        ' For example, fck 250 gives fcm 330 and 220000 × 3.3^0.3, about 315000.
        Return 220000 * ((m82_fcm_() / 10 / 10) ^ 0.3)
    End Function
    Public Function m82_fctk_() As Double
        Return m82_fctm_() * 0.7
    End Function
    Public Function m82_cmin_() As Double
        Return m81_cmin
    End Function
    Public Function m82_alfa_() As Double
        Return m81_alfa
    End Function
    Public Function m82_fctd_() As Double
        If m82_gammac_() < NULLOLOC_generico Then
            Return 1
        End If
        Return m82_fctk_() / m82_gammac_()
    End Function
    'descrizioni materiali
    Public Function m82_DesCls_() As String
        Dim rsp As String
        If m81_puncla < 16 Then
            rsp = m82_NomCla_()
        Else
            rsp = m81_ClADes
        End If
        Return rsp
    End Function
    Public Function m82_DesAcc_() As String
        Dim rsp As String
        If m81_TipAcc < 2 Then
            rsp = m82_NomAcc_()
        Else
            rsp = m81_AcADes
        End If
        Return rsp
    End Function
    Public Function m82_epsLimiteCls_(Optional limiteElastico As Integer = 0) As Double
        ' 0 selects the ultimate strain, and any other value selects the elastic-limit strain.
        If limiteElastico = 0 Then
            Return m82_ecu_()
        End If
        Return m82_ec2_()
    End Function
    Public Function m82_epsLimiteAcc_(Optional limiteElastico As Integer = 0) As Double
        If limiteElastico = 0 Then
            Return m82_eudacc_()
        End If
        Return m82_eydacc_()
    End Function
    'diagramma stato limite
    Public Function m86_SigmaClsDaEpsilonSL_(eps As Double) As Double
        Dim priX, secX As Double
        Dim fcd As Double = m82_fcd_()
        priX = m82_ec2_()
        secX = m82_ecu_()
        ' Compression is negative and concrete carries no tension.
        If eps >= 0 Then
            Return 0
        ElseIf eps <= -secX Then
            ' Beyond -ecu the stress keeps falling linearly past -fcd with slope
            ' m81_EoltreLimiteCLS.
            Return -fcd - (-secX - eps) * m81_EoltreLimiteCLS
        ElseIf eps <= -priX Then
            Return -fcd
        End If
        ' Parabola through 0 and (-ec2, -fcd) with zero slope at -ec2, which joins the plateau
        ' smoothly. For example, eps -0.001 with ec2 0.002 and fcd 130 gives 32.5 - 130 = -97.5.
        Return fcd / priX / priX * eps * eps + 2 * fcd / priX * eps
    End Function
    'diagramma tensioni ammissibili
    Public Function m86_SigmaClsDaEpsilonTA_(eps As Double) As Double
        If eps >= 0 Then Return 0
        Return m82_ecm_() * eps
    End Function
    Public Function m86_SigmaAcciaioDaEpsilonSL_(eps As Double) As Double
        Dim e As Double = Math.Abs(eps)
        Dim rsp As Double
        ' Works on the absolute strain so tension and compression are symmetric, and the sign is
        ' restored at the end.
        If e > m82_eudacc_() Then
            rsp = m82_fud_() + (e - m82_eudacc_()) * m81_EoltreLimiteACC
        ElseIf e > m82_eydacc_() Then
            ' Hardening line from (eyd, fyd) to (euk, ftd). It starts exactly at fyd because eyd
            ' was defined as fyd / Es.
            rsp = (m82_ftd_() - m82_fyd_()) / (m82_eukacc_() - m82_eydacc_())
            rsp = m82_fyd_() + (e - m82_eydacc_()) * rsp
        Else
            rsp = e * m82_esacc_()
        End If
        Return rsp * Math.Sign(eps)
    End Function
    Public Function m86_SigmaAcciaioDaEpsilonTA_(eps As Double) As Double
        ' Linear for both signs with no cutoff: the concrete modulus scaled by the homogenisation
        ' coefficient.
        Return m82_omog_() * m82_ecm_() * eps
    End Function

End Class
