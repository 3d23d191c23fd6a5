Namespace TorreVik
Partial Module Module1_mur

#Region " Casi di carico "

    ''' <summary>Coefficienti parziali delle azioni di una combinazione (sfavorevoli s e favorevoli f).</summary>
    Private Structure CoefAzioni
        ''' <summary>
        ''' Factors read by CoefCarico and ImpostaCaso: g1s for structural permanent loads and for
        ''' the soil and water wedge, g1f for the favourable footing share and for self weight in
        ''' EQU cases, g2s for non-structural permanent loads, qs for variable loads and qts only
        ''' for the three traffic load types.
        ''' </summary>
        Public g1s, g1f, g2s, qs, qts As Double
    End Structure

    ''' <summary>
    ''' Any table name other than "A2" or "EQU", including an empty or lower-case one, falls to the
    ''' A1 constants. Any norm other than EC reads the NTC constants. Every branch fills all five
    ''' fields, so the returned structure never keeps a default zero.
    ''' </summary>
    Private Function CoefTabella(ByVal tabella As String, ByVal nor As NormativaUsata) As CoefAzioni
        Dim c As CoefAzioni
        If nor = NormativaUsata.EC Then
            Select Case tabella
                Case "A2"
                    c.g1s = NOR_EC_A2_g1s : c.g1f = NOR_EC_A2_g1f : c.g2s = NOR_EC_A2_g2s : c.qs = NOR_EC_A2_qs : c.qts = NOR_EC_A2_qts
                Case "EQU"
                    c.g1s = NOR_EC_equ_g1s : c.g1f = NOR_EC_equ_g1f : c.g2s = NOR_EC_equ_g2s : c.qs = NOR_EC_equ_qs : c.qts = NOR_EC_equ_qts
                Case Else
                    c.g1s = NOR_EC_A1_g1s : c.g1f = NOR_EC_A1_g1f : c.g2s = NOR_EC_A1_g2s : c.qs = NOR_EC_A1_qs : c.qts = NOR_EC_A1_qts
            End Select
        Else
            Select Case tabella
                Case "A2"
                    c.g1s = NOR_NTC_A2_g1s : c.g1f = NOR_NTC_A2_g1f : c.g2s = NOR_NTC_A2_g2s : c.qs = NOR_NTC_A2_qs : c.qts = NOR_NTC_A2_qts
                Case "EQU"
                    c.g1s = NOR_NTC_equ_g1s : c.g1f = NOR_NTC_equ_g1f : c.g2s = NOR_NTC_equ_g2s : c.qs = NOR_NTC_equ_qs : c.qts = NOR_NTC_equ_qts
                Case Else
                    c.g1s = NOR_NTC_A1_g1s : c.g1f = NOR_NTC_A1_g1f : c.g2s = NOR_NTC_A1_g2s : c.qs = NOR_NTC_A1_qs : c.qts = NOR_NTC_A1_qts
            End Select
        End If
        Return c
    End Function

    ''' <summary>Coefficienti ψ0 (0), ψ1 (1) e ψ2 (2) del carico di tipo tc secondo le NTC.</summary>
    Private Function CalcolaPsiNTC_(ByVal ind_psi As Integer, ByVal tc As Tipo_CarT) As Double
        ' Load types that carry no ψ of their own (none, both permanents and generic variable) get
        ' 1, so a ψ reduction leaves them unchanged. Exceptional loads get 0. Only the categorised
        ' variable types reach the table below.
        Select Case tc
            Case Tipo_CarT.nessuno, Tipo_CarT.permanente_strutturale, Tipo_CarT.permanente_non_strutturale, Tipo_CarT.variabile
                Return 1
            Case Tipo_CarT.eccezionale
                Return 0
        End Select
        ' The rows are ψ0, ψ1 and ψ2 in that order. The 16 columns must follow the order of the
        ' Tipo_CarT members that start at variabile_Categoria_A, because the column is found by
        ' subtracting that member's value. One column holds a literal 0 instead of a norm
        ' constant.
        Dim p()() As Double = {
            New Double() {NOR_NTC_Psi0_Categoria_A, NOR_NTC_Psi0_Categoria_B, NOR_NTC_Psi0_Categoria_C, NOR_NTC_Psi0_Categoria_D, NOR_NTC_Psi0_Categoria_E, NOR_NTC_Psi0_Categoria_F, NOR_NTC_Psi0_Categoria_G, NOR_NTC_Psi0_Categoria_H, NOR_NTC_Psi0_Vento, NOR_NTC_Psi0_Neve_min_1000m, NOR_NTC_Psi0_Neve_mag_1000m, NOR_NTC_Psi0_Variazioni_Termiche, 0, NOR_NTC_Psi0_variabili_da_traffico_tandem, NOR_NTC_Psi0_variabili_da_traffico_distribuiti, NOR_NTC_Psi0_variabili_da_traffico_folla},
            New Double() {NOR_NTC_Psi1_Categoria_A, NOR_NTC_Psi1_Categoria_B, NOR_NTC_Psi1_Categoria_C, NOR_NTC_Psi1_Categoria_D, NOR_NTC_Psi1_Categoria_E, NOR_NTC_Psi1_Categoria_F, NOR_NTC_Psi1_Categoria_G, NOR_NTC_Psi1_Categoria_H, NOR_NTC_Psi1_Vento, NOR_NTC_Psi1_Neve_min_1000m, NOR_NTC_Psi1_Neve_mag_1000m, NOR_NTC_Psi1_Variazioni_Termiche, 0, NOR_NTC_Psi1_variabili_da_traffico_tandem, NOR_NTC_Psi1_variabili_da_traffico_distribuiti, NOR_NTC_Psi1_variabili_da_traffico_folla},
            New Double() {NOR_NTC_Psi2_Categoria_A, NOR_NTC_Psi2_Categoria_B, NOR_NTC_Psi2_Categoria_C, NOR_NTC_Psi2_Categoria_D, NOR_NTC_Psi2_Categoria_E, NOR_NTC_Psi2_Categoria_F, NOR_NTC_Psi2_Categoria_G, NOR_NTC_Psi2_Categoria_H, NOR_NTC_Psi2_Vento, NOR_NTC_Psi2_Neve_min_1000m, NOR_NTC_Psi2_Neve_mag_1000m, NOR_NTC_Psi2_Variazioni_Termiche, 0, NOR_NTC_Psi2_variabili_da_traffico_tandem, NOR_NTC_Psi2_variabili_da_traffico_distribuiti, NOR_NTC_Psi2_variabili_da_traffico_folla}}
        ' ind_psi must be 0, 1 or 2, and tc must lie within the 16 members after
        ' variabile_Categoria_A. Any other value raises an index exception rather than returning a
        ' default.
        Return p(ind_psi)(tc - Tipo_CarT.variabile_Categoria_A)
    End Function

    ''' <summary>
    ''' Chooses the ψ source by norm: EC goes to CalcolaPsiEC_, and every other norm uses the NTC
    ''' table above.
    ''' </summary>
    Private Function CalcolaPsi_(ByVal ind_psi As Integer, ByVal tc As Tipo_CarT, ByVal nor As NormativaUsata) As Double
        If nor = NormativaUsata.EC Then Return CalcolaPsiEC_(ind_psi, tc)
        Return CalcolaPsiNTC_(ind_psi, tc)
    End Function

    ''' <summary>
    ''' Coefficiente di un carico di tipo tc: ca coefficienti della tabella, psi (-1 = nessuna
    ''' riduzione) e eccezionale (carichi eccezionali attivi).
    ''' </summary>
    Private Function CoefCarico(ByVal tc As Tipo_CarT, ByVal ca As CoefAzioni, ByVal psi As Integer, ByVal eccezionale As Boolean, ByVal nor As NormativaUsata) As Double
        ' Permanent loads only ever get the unfavourable factor (g1s or g2s). Exceptional loads
        ' count with factor 1 only in cases built with eccezionale = True, and with 0 otherwise.
        Select Case tc
            Case Tipo_CarT.nessuno : Return 0
            Case Tipo_CarT.permanente_strutturale : Return ca.g1s
            Case Tipo_CarT.permanente_non_strutturale : Return ca.g2s
            Case Tipo_CarT.eccezionale : Return If(eccezionale, 1.0, 0.0)
        End Select
        ' Traffic types take qts in place of qs. Every other remaining type, generic or
        ' categorised variable, takes qs.
        Dim q As Double = ca.qs
        If tc = Tipo_CarT.variabili_da_traffico_tandem OrElse tc = Tipo_CarT.variabili_da_traffico_distribuiti OrElse tc = Tipo_CarT.variabili_da_traffico_folla Then q = ca.qts
        ' With psi = -1 the bare partial factor is returned. Otherwise it is multiplied by the
        ' chosen ψ. Example: in a quasi-permanent case qs = 1 and psi = 2, so a category-A load
        ' gets 1 × ψ2 for category A, and a generic variable load gets 1 × 1 = 1.
        If psi >= 0 Then Return q * CalcolaPsi_(psi, tc, nor)
        Return q
    End Function

    ''' <summary>
    ''' Imposta il caso ic: nome, descrizione, tipo, coefficienti del peso proprio, del terreno e
    ''' della falda (cuneo sfavorevole, suola favorevole), sisma e coefficienti dei carichi.
    ''' </summary>
    Private Sub ImpostaCaso(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal tipo As tipo_cas,
                            ByVal ca As CoefAzioni, ByVal psi As Integer, ByVal sisma As Boolean, ByVal sg As Integer,
                            ByVal eccezionale As Boolean, ByVal nor As NormativaUsata)
        ' Overwrites every coefficient of case ic, so calling it again on the same index replaces
        ' the case completely. ic must be inside the bounds of all CAS1_ arrays.
        CAS1_nome(ic) = nome
        CAS1_desc(ic) = desc
        CAS1_tipo(ic) = tipo
        CAS1_casVer(ic) = True
        ' Self weight is unfavourable (g1s) except in EQU cases, where it stabilises and takes the
        ' favourable g1f.
        CAS1_cM_pp(ic) = ca.g1s
        If tipo = tipo_cas.SLU_EQU Then CAS1_cM_pp(ic) = ca.g1f
        ' Soil and water on the wedge (C) are loaded with the unfavourable factor, and those over
        ' the footing (M) with the favourable one. ImpostaCasoSluA1A2 later replaces these four
        ' values.
        CAS1_cM_terC(ic) = ca.g1s
        CAS1_cM_fldC(ic) = ca.g1s
        CAS1_cM_terM(ic) = ca.g1f
        CAS1_cM_fldM(ic) = ca.g1f
        CAS1_Ssm_SI(ic) = sisma
        CAS1_Ssm_SI_sg(ic) = sg

        ' Terrain distributed and point load tables have 20 entries and structural point loads
        ' have 40, so the CAR1_ and CAS1_ arrays must be at least that size.
        For j As Integer = 0 To 19
            CAS1_C_ter_nas(ic, j) = CoefCarico(CAR1_Tnas_tipo(j), ca, psi, eccezionale, nor)
            CAS1_C_ter_pun(ic, j) = CoefCarico(CAR1_Tpun_tipo(j), ca, psi, eccezionale, nor)
            ' The structural distributed load coefficient is copied from the terrain distributed
            ' one at the same index. It is therefore driven by CAR1_Tnas_tipo, not by a structural
            ' type table.
            CAS1_C_str_nas(ic, j) = CAS1_C_ter_nas(ic, j)
            ' The seismic coefficient sets are plain copies of the static ones. A case therefore
            ' never holds different static and seismic factors after this call.
            CAS1_C_ter_nas_sism(ic, j) = CAS1_C_ter_nas(ic, j)
            CAS1_C_ter_pun_sism(ic, j) = CAS1_C_ter_pun(ic, j)
            CAS1_C_str_nas_sism(ic, j) = CAS1_C_str_nas(ic, j)
        Next
        For j As Integer = 0 To 39
            CAS1_C_str_pun(ic, j) = CoefCarico(CAR1_Spun_tipo(j), ca, psi, eccezionale, nor)
            CAS1_C_str_pun_sism(ic, j) = CAS1_C_str_pun(ic, j)
        Next
        ' The three remaining single loads get their coefficient from their own type field in the
        ' same way as the table entries.
        CAS1_C_str_T(ic) = CoefCarico(CAR1_Tst_tipo, ca, psi, eccezionale, nor)
        CAS1_C_str_2_T(ic) = CoefCarico(CAR1_Tst_2_tipo, ca, psi, eccezionale, nor)
        CAS1_C_str_3_T(ic) = CoefCarico(CAR1_Tst_3_tipo, ca, psi, eccezionale, nor)
        CAS1_C_str_T_sism(ic) = CAS1_C_str_T(ic)
        CAS1_C_str_2_T_sism(ic) = CAS1_C_str_2_T(ic)
        CAS1_C_str_3_T_sism(ic) = CAS1_C_str_3_T(ic)
    End Sub

    ''' <summary>Combinazione con i coefficienti unitari (sismica, eccezionale, di esercizio).</summary>
    Private Function CoefUnitari() As CoefAzioni
        ' All five factors are 1, so loads enter at their characteristic value. Only the ψ index
        ' chosen by the caller then reduces variable loads.
        Dim c As CoefAzioni
        c.g1s = 1 : c.g1f = 1 : c.g2s = 1 : c.qs = 1 : c.qts = 1
        Return c
    End Function

    Public Sub ImpostaCasoSluA1(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' psi = -1 applies no ψ reduction, so every variable load gets the full qs or qts factor.
        ' The sg value is stored even though sisma is False.
        ImpostaCaso(ic, nome, desc, tipo_cas.SLU, CoefTabella("A1", nor), -1, False, 2, False, nor)
    End Sub

    Public Sub ImpostaCasoSluA2(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' Same as the A1 case but with A2 factors and case type SLU_GEO. CoefResistenzaFondazione
        ' uses SLU_GEO under NTC to pick R2.
        ImpostaCaso(ic, nome, desc, tipo_cas.SLU_GEO, CoefTabella("A2", nor), -1, False, 2, False, nor)
    End Sub

    ''' <summary>EC approccio 3: azioni strutturali A1 e geotecniche A2 in un solo caso.</summary>
    Public Sub ImpostaCasoSluA1A2(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' Both tables are read up front. A1 drives the loads through ImpostaCaso, and A2 then
        ' supplies only the soil and water factors.
        Dim ca As CoefAzioni = CoefTabella("A1", nor)
        Dim cg As CoefAzioni = CoefTabella("A2", nor)
        ' This call must come first because it writes the soil and water factors, which the next
        ' two statements overwrite with the A2 values.
        ImpostaCaso(ic, nome, desc, tipo_cas.SLU, ca, -1, False, 2, False, nor)
        ' il terreno e la falda sono azioni geotecniche
        CAS1_cM_terC(ic) = cg.g1s : CAS1_cM_fldC(ic) = cg.g1s
        CAS1_cM_terM(ic) = cg.g1f : CAS1_cM_fldM(ic) = cg.g1f
    End Sub

    Public Sub ImpostaCasoSluEqu(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' Because the type is SLU_EQU, ImpostaCaso gives self weight the favourable EQU factor g1f
        ' instead of g1s.
        ImpostaCaso(ic, nome, desc, tipo_cas.SLU_EQU, CoefTabella("EQU", nor), -1, False, 2, False, nor)
    End Sub

    ''' <summary>Combinazione sismica: azioni unitarie, variabili con ψ2; sg 0 sisma verso l'alto, 1 verso il basso, 2 senza kv.</summary>
    Public Sub ImpostaCasoSluSisma(ByVal ic As Integer, ByVal tipo As tipo_cas, ByVal nome As String, ByVal desc As String, ByVal sg As Integer, ByVal nor As NormativaUsata)
        ' Only seismic cases set sisma to True. The caller's sg is passed through unchanged, and
        ' variable loads get ψ2.
        ImpostaCaso(ic, nome, desc, tipo, CoefUnitari(), 2, True, sg, False, nor)
    End Sub

    ''' <summary>Combinazione eccezionale: azioni unitarie, carichi eccezionali attivi, variabili con ψ2.</summary>
    Public Sub ImpostaCasoSluEccezionale(ByVal ic As Integer, ByVal tipo As tipo_cas, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' Exceptional loads enter with factor 1 here. In every other case builder they get 0.
        ImpostaCaso(ic, nome, desc, tipo, CoefUnitari(), 2, False, 2, True, nor)
    End Sub

    Public Sub ImpostaCasoSleCaratteristica(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' No ψ reduction and unit factors, so every load, variable ones included, has coefficient
        ' 1, except exceptional loads (0) and loads of type none (0).
        ImpostaCaso(ic, nome, desc, tipo_cas.Caratteristica, CoefUnitari(), -1, False, 2, False, nor)
    End Sub

    Public Sub ImpostaCasoSleFreq(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' Every variable load of the case gets the same ψ1. No single load is taken as the leading
        ' action with the others at ψ2.
        ImpostaCaso(ic, nome, desc, tipo_cas.Frequente, CoefUnitari(), 1, False, 2, False, nor)
    End Sub

    Public Sub ImpostaCasoSleQuPerm(ByVal ic As Integer, ByVal nome As String, ByVal desc As String, ByVal nor As NormativaUsata)
        ' Every variable load gets ψ2 with unit partial factors.
        ImpostaCaso(ic, nome, desc, tipo_cas.Quasi_Perm, CoefUnitari(), 2, False, 2, False, nor)
    End Sub

#End Region

#Region " Materiali "

    ''' <summary>Condizioni ambientali dei due paramenti e della fondazione, scelte insieme.</summary>
    Public Property MAT1_NTC_gen_CondAmb As Cond_Amb
        Get
            ' The getter reads only the _fm field. The setter keeps all six fields equal, so this
            ' holds while nothing else writes them separately.
            Return MAT1_NTC_gen_CondAmb_fm
        End Get
        Set(ByVal value As Cond_Amb)
            ' One assignment sets the NTC and the EC fields for all three elements, so the two
            ' norms can't differ through this property.
            MAT1_NTC_gen_CondAmb_fm = value : MAT1_NTC_gen_CondAmb_fv = value : MAT1_NTC_gen_CondAmb_fo = value
            MAT1_EC_gen_CondAmb_fm = value : MAT1_EC_gen_CondAmb_fv = value : MAT1_EC_gen_CondAmb_fo = value
        End Set
    End Property

    ''' <summary>Resistenza a taglio iniziale della muratura, uguale nei giunti interni e di estremità.</summary>
    Public Property MAT1_NTC_pie_fvk0 As Double
        Get
            ' The getter returns the interior-joint value. The setter writes both interior and end
            ' joints together.
            Return MAT1_NTC_pie_fvk0i
        End Get
        Set(ByVal value As Double)
            MAT1_NTC_pie_fvk0i = value : MAT1_NTC_pie_fvk0e = value
        End Set
    End Property

    ''' <summary>Coefficiente d'attrito della muratura, uguale nei giunti interni e di estremità.</summary>
    Public Property MAT1_NTC_pie_mu As Double
        Get
            ' Works like the fvk0 property: the getter reads the interior joint and the setter
            ' writes both joints.
            Return MAT1_NTC_pie_mui
        End Get
        Set(ByVal value As Double)
            MAT1_NTC_pie_mui = value : MAT1_NTC_pie_mue = value
        End Set
    End Property

#End Region

#Region " Conci e sezioni "

    ''' <summary>Altezza del concio ic.</summary>
    Public Function co3_h_(ByVal ic As Integer) As Double
        ' ESG1_elev_conc_h holds the cumulative depth of each concio's foot, so a height is a
        ' difference of consecutive entries. Example: cumulative {1.0, 2.5, 4.0} gives concio 1 a
        ' height of 1.5. Index 0 and negative indices return the first depth.
        If ic <= 0 Then Return ESG1_elev_conc_h(0)
        Return ESG1_elev_conc_h(ic) - ESG1_elev_conc_h(ic - 1)
    End Function

    ''' <summary>Altezza totale del fusto.</summary>
    Public Function co3_h_tot_() As Double
        ' The total height is the last cumulative depth. It is 0 when there are no conci.
        If ESG1_elev_conc_num <= 0 Then Return 0
        Return ESG1_elev_conc_h(ESG1_elev_conc_num - 1)
    End Function

    ''' <summary>Quote (negative verso il basso) della testa e del piede del concio ic.</summary>
    Public Sub co3_estremi_z(ByVal ic As Integer, ByRef zsup As Double, ByRef zinf As Double)
        ' Quotas are negative downward from 0 at the top of concio 0. Example with cumulative
        ' {1.0, 2.5}: concio 1 spans zsup = -1.0 to zinf = -2.5.
        zsup = If(ic <= 0, 0.0, -ESG1_elev_conc_h(ic - 1))
        zinf = -ESG1_elev_conc_h(ic)
    End Sub

    ''' <summary>
    ''' Concio che contiene la quota z: con modo 0 una quota sul giunto appartiene al concio
    ''' superiore, altrimenti a quello inferiore. -1 fuori dal fusto.
    ''' </summary>
    Public Function co3_concio_da_z_(ByVal z As Double, ByVal modo As Integer) As Integer
        ' Conci are scanned from the top and the first match wins. With modo 0 both ends are
        ' inclusive within TOL. Otherwise the top end is exclusive and the bottom end inclusive,
        ' and only concio 0's top is admitted by the extra test. Example with cumulative {1.0,
        ' 2.5}: z = -1.0 is tested against concio 0 first and lies on its bottom bound in either
        ' mode, so 0 is returned. A z outside the stem by more than TOL gives -1.
        Const TOL As Double = 0.000001
        For ic As Integer = 0 To ESG1_elev_conc_num - 1
            Dim zs, zi As Double
            co3_estremi_z(ic, zs, zi)
            If modo = 0 Then
                If z <= zs + TOL AndAlso z >= zi - TOL Then Return ic
            Else
                If z < zs - TOL AndAlso z >= zi - TOL Then Return ic
                If ic = 0 AndAlso Math.Abs(z - zs) <= TOL Then Return 0
            End If
        Next
        Return -1
    End Function

    ''' <summary>True se la sezione s è usata da almeno un concio.</summary>
    Public Function co3_sezione_utilizzata_(ByVal s As Integer) As Boolean
        ' A section counts as used if it is the top or the foot section of any concio.
        For ic As Integer = 0 To ESG1_elev_conc_num - 1
            If ESG1_elev_punSez_sup(ic) = s OrElse ESG1_elev_punSez_inf(ic) = s Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Ascissa della retta y = 0 del riferimento delle sezioni (paramento di monte) in testa (0)
    ''' o al piede (1) del concio ic: il filo a valle allinea i paramenti di valle, quello a monte
    ''' i paramenti di monte; ESG1_elev_filo_deltay sposta il filo.
    ''' </summary>
    Public Function co3_delta_x_(ByVal ic As Integer, ByVal estremo As Integer) As Double
        ' estremo 0 reads the concio's top section, and any other value reads its foot section.
        ' Only contour 0's extremes are used.
        Dim s As Integer = If(estremo = 0, ESG1_elev_punSez_sup(ic), ESG1_elev_punSez_inf(ic))
        Select Case ESG1_elev_filo_tipo
            ' Example with ymin 0, ymax 0.6 and deltay 0.1: the a_valle branch gives 0.5, while
            ' every other filo type gives 0.1.
            Case Tipo_Filo.a_valle
                ' paramento di valle in x = -ESG1_elev_filo_deltay
                Return se2_ymax(s, 0) - ESG1_elev_filo_deltay
            Case Else
                Return se2_ymin(s, 0) + ESG1_elev_filo_deltay
        End Select
    End Function

    ''' <summary>
    ''' Proprietà della sezione s dal contorno 0 (vertici in z lungo il muro, y nello spessore, y
    ''' crescente verso valle): area, perimetro, inerzie baricentriche, baricentro ed estremi.
    ''' </summary>
    Public Sub se3_calcola_proprieta(ByVal s As Integer)
        ' Shoelace integration over contour 0. Each edge adds its cross product cr, weighted for
        ' the area, the first moments and the second moments about the section axes. Example: the
        ' rectangle (0,0), (1,0), (1,0.5), (0,0.5) gives area 0.5, centroid (0.5, 0.25), jzg = 1 ×
        ' 0.5³ / 12 ≈ 0.0104 and perimeter 3.
        Dim n As Integer = se2_nver(s, 0)
        Dim a, sz, sy, jz, jy, p As Double
        For v As Integer = 0 To n - 1
            Dim w As Integer = (v + 1) Mod n
            Dim z0 As Double = se2_zver(s, 0, v), y0 As Double = se2_yver(s, 0, v)
            Dim z1 As Double = se2_zver(s, 0, w), y1 As Double = se2_yver(s, 0, w)
            Dim cr As Double = z0 * y1 - z1 * y0
            a += cr
            sz += (z0 + z1) * cr
            sy += (y0 + y1) * cr
            jz += (y0 * y0 + y0 * y1 + y1 * y1) * cr
            jy += (z0 * z0 + z0 * z1 + z1 * z1) * cr
            p += Math.Sqrt((z1 - z0) ^ 2 + (y1 - y0) ^ 2)
        Next
        a *= 0.5 : sz /= 6 : sy /= 6 : jz /= 12 : jy /= 12
        ' Clockwise contours give negative sums. Flipping every sum together makes the results
        ' independent of vertex order.
        If a < 0 Then a = -a : sz = -sz : sy = -sy : jz = -jz : jy = -jy
        se2_Acls(s, 0) = a
        se2_pcls(s, 0) = p
        ' A zero area leaves the centroid at 0 instead of dividing by zero.
        Dim zg As Double = If(a > 0, sz / a, 0), yg As Double = If(a > 0, sy / a, 0)
        ' Parallel-axis shift from the origin-based moments to the centroidal ones.
        se2_jzgcls(s, 0) = jz - a * yg * yg
        se2_jygcls(s, 0) = jy - a * zg * zg
        se2_zbar(s, 0) = zg : se2_ybar(s, 0) = yg
        Dim zmin As Double = Double.MaxValue, zmax As Double = Double.MinValue, ymin As Double = Double.MaxValue, ymax As Double = Double.MinValue
        For v As Integer = 0 To n - 1
            zmin = Math.Min(zmin, se2_zver(s, 0, v)) : zmax = Math.Max(zmax, se2_zver(s, 0, v))
            ymin = Math.Min(ymin, se2_yver(s, 0, v)) : ymax = Math.Max(ymax, se2_yver(s, 0, v))
        Next
        ' With no vertices the extremes would stay at ±MaxValue, so they are zeroed.
        If n = 0 Then zmin = 0 : zmax = 0 : ymin = 0 : ymax = 0
        se2_zmin(s, 0) = zmin : se2_zmax(s, 0) = zmax : se2_ymin(s, 0) = ymin : se2_ymax(s, 0) = ymax
        ' valori globali della sezione (un solo contorno pieno)
        se2_AclG(s) = a : se2_pclG(s) = p
        se2_jzgclG(s) = se2_jzgcls(s, 0) : se2_jygclG(s) = se2_jygcls(s, 0)
        se2_zbaG(s) = zg : se2_ybaG(s) = yg
        se2_zmiG(s) = zmin : se2_zmaG(s) = zmax : se2_ymiG(s) = ymin : se2_ymaG(s) = ymax
        ' bw is the area divided by the y depth. For the rectangle above this is 0.5 / 0.5 = 1,
        ' the width along the wall.
        se2_bw(s) = If(ymax > ymin, a / (ymax - ymin), 0)
    End Sub

    ''' <summary>Sezione rettangolare s larga b (lungo il muro) e spessa t.</summary>
    Public Sub se3_imposta_rettangolare(ByVal s As Integer, ByVal b As Double, ByVal t As Double)
        ' Builds a single contour and then recomputes all derived properties, so callers need no
        ' separate call to se3_calcola_proprieta.
        se2_tipo(s) = FormaSezione.Rettangolare
        se2_ncon(s) = 1
        se2_tcon(s, 0) = FormaContorno.Rettangolare
        se2_pmat(s, 0) = TipoMaterialeContorno.CA
        se2_nver(s, 0) = 4
        ' The vertices run counter-clockwise in (z, y), so the raw shoelace area is already
        ' positive.
        Dim zv() As Double = {0, b, b, 0}, yv() As Double = {0, 0, t, t}
        For v As Integer = 0 To 3
            se2_zver(s, 0, v) = zv(v) : se2_yver(s, 0, v) = yv(v) : se2_rver(s, 0, v) = 0
        Next
        se3_calcola_proprieta(s)
    End Sub

    ''' <summary>
    ''' Sezione dest alla quota z, interpolata vertice per vertice tra la sezione ps (quota zs) e
    ''' la sezione pi (quota zi); False se le due sezioni non sono omologhe.
    ''' </summary>
    Public Function se3_calcola_sezione_intermedia_(ByVal dest As Integer, ByVal z As Double, ByVal ps As Integer, ByVal zs As Double, ByVal pi As Integer, ByVal zi As Double) As Boolean
        ' A negative index on either bounding section yields False, and dest is left untouched.
        If ps < 0 OrElse pi < 0 Then Return False
        ' Vertices are paired by index, so both sections need the same count (at least 3) and must
        ' list homologous vertices in the same order.
        If se2_nver(ps, 0) <> se2_nver(pi, 0) OrElse se2_nver(ps, 0) < 3 Then Return False
        ' t = 0 at zs gives ps and t = 1 at zi gives pi. Example: zs = 0, zi = -2 and z = -0.5
        ' give t = 0.25. Coincident quotas give t = 0, a copy of ps, and a z outside the range is
        ' clamped to the nearer section.
        Dim t As Double = If(Math.Abs(zs - zi) > 0.000001, (zs - z) / (zs - zi), 0.0)
        t = Math.Max(0, Math.Min(1, t))
        ' Type, description, contour type and material come from ps only. Dest always ends with a
        ' single contour.
        se2_tipo(dest) = se2_tipo(ps)
        se2_descr(dest) = se2_descr(ps)
        se2_ncon(dest) = 1
        se2_tcon(dest, 0) = se2_tcon(ps, 0)
        se2_pmat(dest, 0) = se2_pmat(ps, 0)
        se2_nver(dest, 0) = se2_nver(ps, 0)
        For v As Integer = 0 To se2_nver(ps, 0) - 1
            se2_zver(dest, 0, v) = se2_zver(ps, 0, v) + (se2_zver(pi, 0, v) - se2_zver(ps, 0, v)) * t
            se2_yver(dest, 0, v) = se2_yver(ps, 0, v) + (se2_yver(pi, 0, v) - se2_yver(ps, 0, v)) * t
            se2_rver(dest, 0, v) = 0
        Next
        se3_calcola_proprieta(dest)
        Return True
    End Function

    ''' <summary>Larghezza d'anima della sezione s tra le quote y0 e y1 (minima larghezza in z).</summary>
    Public Function se3_taglio_bw_(ByVal s As Integer, ByVal y0 As Double, ByVal y1 As Double) As Double
        ' Takes the smallest width over 11 evenly spaced levels, both ends included.
        Dim bw As Double = Double.MaxValue
        For k As Integer = 0 To 10
            Dim y As Double = y0 + (y1 - y0) * k / 10.0
            bw = Math.Min(bw, LarghezzaSezioneInY(s, y))
        Next
        If bw = Double.MaxValue Then bw = 0
        Return bw
    End Function

    ''' <summary>Somma delle lunghezze dei tratti della retta y = cost interni al contorno 0 della sezione s.</summary>
    Private Function LarghezzaSezioneInY(ByVal s As Integer, ByVal y As Double) As Double
        ' Collects the z coordinates where the horizontal line y meets contour 0's edges, then
        ' sums the gaps between alternate sorted crossings.
        Dim xs As New List(Of Double)
        Dim n As Integer = se2_nver(s, 0)
        For v As Integer = 0 To n - 1
            Dim w As Integer = (v + 1) Mod n
            Dim ya As Double = se2_yver(s, 0, v), yb As Double = se2_yver(s, 0, w)
            ' The half-open test counts a vertex shared by two edges only once and skips
            ' horizontal edges, so the division never has yb = ya. A level exactly at the highest
            ' vertex meets no edge and gives 0.
            If (ya <= y AndAlso yb > y) OrElse (yb <= y AndAlso ya > y) Then
                xs.Add(se2_zver(s, 0, v) + (se2_zver(s, 0, w) - se2_zver(s, 0, v)) * (y - ya) / (yb - ya))
            End If
        Next
        xs.Sort()
        Dim l As Double = 0
        ' Crossings are paired as entry and exit. Example: the rectangle 0..1 by 0..0.5 at y = 0.2
        ' gives crossings 0 and 1, so the width is 1. With an odd count the last crossing is left
        ' unpaired.
        For k As Integer = 0 To xs.Count - 2 Step 2
            l += xs(k + 1) - xs(k)
        Next
        Return l
    End Function

    ' Dimensioni delle sezioni tipo dai vertici del contorno c. Rettangolare: a spessore, b
    ' larghezza. T (simmetrica, rovescia, doppia): a larghezza dell'ala, b larghezza totale,
    ' c spessore totale, d spessore dell'anima, e spessore dell'ala, f altezza dell'anima.
    Public Function se3_qs_rett_a_(ByVal s As Integer, ByVal c As Integer) As Double
        ' The rectangle's thickness is the y extent of contour c.
        Return se2_ymax(s, c) - se2_ymin(s, c)
    End Function

    ''' <summary>
    ''' Depth h, the sampling range and total width b come from contour c. The widths, however, are
    ''' measured by LarghezzaSezioneInY, which always reads contour 0.
    ''' </summary>
    Private Function DimT(ByVal s As Integer, ByVal c As Integer, ByVal quale As Char) As Double
        Dim b As Double = se2_zmax(s, c) - se2_zmin(s, c)
        Dim h As Double = se2_ymax(s, c) - se2_ymin(s, c)
        ' anima: larghezza minima; ala: larghezza massima
        Dim bmin As Double = Double.MaxValue
        Dim bmax As Double = 0
        Dim hala As Double = 0
        Const N As Integer = 40
        For k As Integer = 0 To N
            ' The 41 samples sit at the middles of 41 equal strips, so no sample falls exactly on
            ' the bottom or top edge.
            Dim y As Double = se2_ymin(s, c) + h * (k + 0.5) / (N + 1)
            Dim l As Double = LarghezzaSezioneInY(s, y)
            bmin = Math.Min(bmin, l) : bmax = Math.Max(bmax, l)
        Next
        For k As Integer = 0 To N
            Dim y As Double = se2_ymin(s, c) + h * (k + 0.5) / (N + 1)
            ' The flange height is the total height of the strips wider than the mean of the
            ' narrowest and widest strips, so a double T adds both flanges. Example: a flange 1.0
            ' wide at y 0.8..1.0 over a 0.3 web, with h = 1.0, counts 8 strips, giving hala ≈
            ' 0.195 and web height ≈ 0.805.
            If LarghezzaSezioneInY(s, y) > 0.5 * (bmin + bmax) Then hala += h / (N + 1)
        Next
        If bmin = Double.MaxValue Then bmin = 0
        ' Any letter other than a to e, including f, returns the web height h - hala.
        Select Case quale
            Case "a"c : Return bmax
            Case "b"c : Return b
            Case "c"c : Return h
            Case "d"c : Return bmin
            Case "e"c : Return hala
            Case Else : Return h - hala
        End Select
    End Function

    ''' <summary>
    ''' The simple, inverted and double T families all share DimT with the same letter meanings.
    ''' Only the double T exposes f.
    ''' </summary>
    Public Function se3_qs_tsi_a_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "a"c)
    End Function
    Public Function se3_qs_tsi_b_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "b"c)
    End Function
    Public Function se3_qs_tsi_c_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "c"c)
    End Function
    Public Function se3_qs_tsi_d_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "d"c)
    End Function
    Public Function se3_qs_tsi_e_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "e"c)
    End Function
    Public Function se3_qs_trosi_a_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "a"c)
    End Function
    Public Function se3_qs_trosi_b_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "b"c)
    End Function
    Public Function se3_qs_trosi_c_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "c"c)
    End Function
    Public Function se3_qs_trosi_d_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "d"c)
    End Function
    Public Function se3_qs_trosi_e_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "e"c)
    End Function
    Public Function se3_qs_tdosi_a_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "a"c)
    End Function
    Public Function se3_qs_tdosi_b_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "b"c)
    End Function
    Public Function se3_qs_tdosi_c_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "c"c)
    End Function
    Public Function se3_qs_tdosi_d_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "d"c)
    End Function
    Public Function se3_qs_tdosi_e_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "e"c)
    End Function
    Public Function se3_qs_tdosi_f_(ByVal s As Integer, ByVal c As Integer) As Double
        Return DimT(s, c, "f"c)
    End Function

    ''' <summary>Quota minima di interesse del disegno: il punto più basso del muro e dei profili.</summary>
    Public Function mu3_z_minima_interesse_() As Double
        ' Takes the lower of the two base corners. With a tooth it goes deeper by the tooth height
        ' below corner 2.
        Dim z As Double = Math.Min(cp2_cz(2, 0), cp2_cz(3, 0))
        If ESG1_dent_si Then z = Math.Min(z, cp2_cz(2, 0) - ESG1_dent_alt)
        Return z
    End Function

#End Region

#Region " Verifiche geotecniche della fondazione "

    ''' <summary>Coefficiente R della verifica (0 capacità portante, 1 scorrimento) per il caso ic.</summary>
    Private Function CoefResistenzaFondazione(ByVal ic As Integer, ByVal tipo As Integer) As Double
        ' tipo 0 selects bearing capacity, and any other value selects sliding. The norm is read
        ' from NOR_nor, not from a parameter, and the EC branch ignores the case type.
        Dim r1, r2, r3 As Double
        ' Under EC the approach alone decides the factor: 2 gives R2, 3 gives R3 and any other
        ' approach gives R1.
        If NOR_nor = NormativaUsata.EC Then
            r1 = If(tipo = 0, NOR_EC_R1_cap, NOR_EC_R1_sco)
            r2 = If(tipo = 0, NOR_EC_R2_cap, NOR_EC_R2_sco)
            r3 = If(tipo = 0, NOR_EC_R3_cap, NOR_EC_R3_sco)
            Select Case NOR_EC_appro
                Case ApprocciEC.approccio2 : Return r2
                Case ApprocciEC.approccio3 : Return r3
            End Select
            Return r1
        End If
        r1 = If(tipo = 0, NOR_NTC_R1_cap, NOR_NTC_R1_sco)
        r2 = If(tipo = 0, NOR_NTC_R2_cap, NOR_NTC_R2_sco)
        r3 = If(tipo = 0, NOR_NTC_R3_cap, NOR_NTC_R3_sco)
        ' Under NTC, global flag 17 forces R3 for every ultimate-limit-state case. Otherwise
        ' approach 2 gives R3, SLU_GEO cases give R2 and all remaining cases give R1.
        If g_dp.ParGlo(0).ParBoolean(17) AndAlso (CAS1_tipo(ic) = tipo_cas.SLU OrElse CAS1_tipo(ic) = tipo_cas.SLU_GEO OrElse CAS1_tipo(ic) = tipo_cas.SLU_EQU) Then Return r3
        If NOR_NTC_appro = ApprocciNTC.approccio2 Then Return r3
        If CAS1_tipo(ic) = tipo_cas.SLU_GEO Then Return r2
        Return r1
    End Function

    ''' <summary>Quota del piano campagna di valle all'ascissa x (o del primo vertice del profilo).</summary>
    Private Function QuotaTerrenoValle(ByVal x As Double) As Double
        ' Without a valley profile the ground level falls back to point 4 of cp2_cz.
        If poldb_prfV Is Nothing OrElse poldb_prfV.NumVertici = 0 Then Return cp2_cz(4, 0)
        Dim ip As New G2dInsPunti
        ' Intersects the profile with the vertical line through x. After sorting by increasing y,
        ' the last point is the highest crossing. With no crossing, the first vertex's level is
        ' used.
        poldb_prfV.Interseca(New G2dPunto(x, 0), G2dVettore.VersoreJy, ip, False)
        If ip.Numero > 0 Then
            ip.OrdinaYCresXCres()
            Return ip.Punto(ip.Numero - 1).y
        End If
        Return poldb_prfV.Vertice(0).y
    End Function

    ''' <summary>
    ''' Capacità portante (Brinch Hansen) e scorrimento della fondazione superficiale nel caso ic,
    ''' in condizioni drenate e non drenate, dalla risultante delle reazioni del terreno
    ''' (RIS_ReazVert, RIS_ReazOriz) sulla base larga B e profonda D sotto il piano di valle.
    ''' </summary>
    Public Sub VerificaCapPortanteScivolamento(ByVal ic As Integer)
        ' Results are reset to zero loads and infinite safety factors. Every early return below
        ' therefore leaves a case that reads as not governing.
        RIS_Cp_QappD(ic) = 0 : RIS_Cp_QlimD(ic) = 0 : RIS_Cp_QappND(ic) = 0 : RIS_Cp_QlimND(ic) = 0
        RIS_Cp_BridD(ic) = 0 : RIS_Cp_BridND(ic) = 0 : RIS_Cp_NlimD(ic) = 0 : RIS_Cp_NlimND(ic) = 0
        RIS_Cp_Fs_d(ic) = Double.PositiveInfinity : RIS_Cp_Fs_nd(ic) = Double.PositiveInfinity
        RIS_Sc_VappD(ic) = 0 : RIS_Sc_VappND(ic) = 0 : RIS_Sc_VlimD(ic) = 0 : RIS_Sc_VlimND(ic) = 0
        RIS_Sc_Fs_d(ic) = Double.PositiveInfinity : RIS_Sc_Fs_nd(ic) = Double.PositiveInfinity

        Dim x3 As Double = cp2_cx(3, 0), x2 As Double = cp2_cx(2, 0)
        ' B is the straight distance between the two base corners, so an inclined base counts with
        ' its full length.
        Dim B As Double = G2d.DistanzaPuntoPunto(New G2dPunto(x3, cp2_cz(3, 0)), New G2dPunto(x2, cp2_cz(2, 0)))
        Dim N As Double = RIS_ReazVert_F(ic)
        Dim H As Double = RIS_ReazOriz_F(ic)
        RIS_sol_fnd_daSupFnd_N(ic) = N
        RIS_sol_fnd_daSupFnd_H(ic) = H
        RIS_sol_fnd_daSupFnd_dist(ic) = RIS_ReazVert_X(ic) - x3
        ' With no compression, no base length or no wall length L, only the resultants stored
        ' above are kept.
        If N <= 0 OrElse B <= 0 OrElse ESG1_intmod_val <= 0 Then Return

        ' Effective width B' = B - 2e, where e is the offset of the vertical reaction from
        ' mid-base. Example: B = 3 with the reaction at 1.2 from corner 3 gives e = 0.3 and Br =
        ' 2.4. A reaction at the corner gives Br = 0.
        Dim e As Double = Math.Abs(0.5 * B - (RIS_ReazVert_X(ic) - x3))
        Dim Br As Double = Math.Max(B - 2 * e, 0)
        Dim L As Double = ESG1_intmod_val
        Dim zb As Double = Math.Min(cp2_cz(3, 0), cp2_cz(2, 0))
        ' Embedment is the valley ground level above corner 3, and is never negative.
        Dim D As Double = Math.Max(QuotaTerrenoValle(x3) - cp2_cz(3, 0), 0)

        ' The soil layer is taken at the lower base corner. With no layer there, no checks are
        ' run.
        Dim it As Integer = IndiceTerrenoDaQuota_(zb)
        If it < 0 Then Return
        Dim cc, cphi, csu, cqu As Double
        ImpostaDatiSpinteCoefTerreno(ic, cc, cphi, csu, cqu)
        ' Design friction angle atan(tan φk / cphi). Example: 30° with cphi = 1.25 gives
        ' atan(0.577 / 1.25) ≈ 24.8°.
        Dim phi As Double = Math.Atan(Math.Tan(TRF1_ter_phi(it) * Math.PI / 180.0) / cphi) * 180.0 / Math.PI
        ' Cohesion is divided by cc. It is used when the layer's cohesion flag is set or the layer
        ' type is non_coesivo, and is 0 otherwise.
        Dim coe As Double = If(TRF1_ter_coe_si(it) OrElse TRF1_ter_tipo(it) = Tipo_Ter.non_coesivo, TRF1_ter_coe(it) / cc, 0)
        Dim gam As Double = TRF1_ter_g_d(it)
        ' A water table at or above the base switches the weight under the footing to γsat - γw,
        ' floored at 0. The overburden q always uses the dry weight.
        If TRF1_fld_si AndAlso TRF1_fld_h_V >= zb Then gam = Math.Max(TRF1_ter_g_s(it) - TRF1_fld_g_w, 0)
        Dim q As Double = D * TRF1_ter_g_d(it)
        Dim rc As Double = CoefResistenzaFondazione(ic, 0)
        Dim rs As Double = CoefResistenzaFondazione(ic, 1)

        ' condizioni drenate
        If Br > 0 Then
            Dim nq As Double = Geo.NqPrandtl(phi)
            Dim nc As Double = Geo.NcReissner(phi)
            Dim ng As Double = Geo.NgBrinchHansen(phi)
            Dim iq, icc, ig As Double
            Geo.IMeyerhof(phi, N, Math.Abs(H), iq, icc, ig)
            Dim dq, dc, dg As Double
            Geo.DBrinchHansen(phi, Br, D, nc, dq, dc, dg)
            ' qlim = c·Nc·ic·dc + q·Nq·iq·dq + ½·γ·B'·Nγ·iγ·dγ. The factors come from the Geo
            ' library, and the inclination factors use N and |H|.
            Dim qlim As Double = coe * nc * icc * dc + q * nq * iq * dq + 0.5 * gam * Br * ng * ig * dg
            RIS_Cp_BridD(ic) = Br
            RIS_Cp_QlimD(ic) = qlim
            RIS_Cp_QappD(ic) = N / (Br * L)
            RIS_Cp_NlimD(ic) = qlim * Br * L
            ' FS = limit load / (N × R). Example: Nlim = 900 with N = 300 and R = 1.4 gives about
            ' 2.14.
            RIS_Cp_Fs_d(ic) = RIS_Cp_NlimD(ic) / (N * rc)
        Else
            ' A zero effective width gives a bearing FS of 0, the failing value.
            RIS_Cp_Fs_d(ic) = 0
        End If
        ' scorrimento drenato: attrito e aderenza della base
        Dim tdelta As Double = Math.Tan(phi * Math.PI / 180.0) * FEM_temp_AttrFT
        RIS_Sc_VappD(ic) = Math.Abs(H)
        RIS_Sc_VlimD(ic) = N * tdelta + coe * FEM_temp_AttrFT * Br * L
        ' With H = 0 the sliding FS stays infinite.
        If RIS_Sc_VappD(ic) > 0 Then RIS_Sc_Fs_d(ic) = RIS_Sc_VlimD(ic) / (RIS_Sc_VappD(ic) * rs)

        ' condizioni non drenate (terreno coesivo con resistenza non drenata)
        If TRF1_ter_tipo(it) = Tipo_Ter.coesivo AndAlso TRF1_ter_su_si(it) Then
            Dim su As Double = TRF1_ter_su(it) / csu
            Dim qlim As Double = 0
            If Br > 0 Then
                Dim ncn As Double = Geo.NcNonDren()
                ' qlim = su·Nc·dc·ib + γ·D. With Br = 0, qlim stays 0 and so does the FS, since N
                ' > 0 at this point.
                qlim = su * ncn * Geo.DcNonDren(Br, D) * Geo.IbNonDren(su, Br, L, Math.Abs(H), ncn) + D * TRF1_ter_g_d(it)
            End If
            RIS_Cp_BridND(ic) = Br
            RIS_Cp_QlimND(ic) = qlim
            RIS_Cp_QappND(ic) = If(Br > 0, N / (Br * L), 0)
            RIS_Cp_NlimND(ic) = qlim * Br * L
            RIS_Cp_Fs_nd(ic) = RIS_Cp_NlimND(ic) / (N * rc)
            RIS_Sc_VappND(ic) = Math.Abs(H)
            RIS_Sc_VlimND(ic) = su * FEM_temp_AttrFT * Br * L
            If RIS_Sc_VappND(ic) > 0 Then RIS_Sc_Fs_nd(ic) = RIS_Sc_VlimND(ic) / (RIS_Sc_VappND(ic) * rs)
        End If
    End Sub

    ''' <summary>
    ''' Dente di fondazione nel caso ic: azione orizzontale da affidare al dente (la reazione
    ''' orizzontale non assorbita dall'attrito della base), resistenza passiva del terreno davanti
    ''' al dente e momento all'attacco del dente.
    ''' </summary>
    Public Sub VerificaDente(ByVal ic As Integer)
        ' The reset gives an infinite FS, which stays when there is no tooth, no soil layer or no
        ' horizontal excess.
        RIS_D_Ma(ic) = 0 : RIS_D_Na(ic) = 0 : RIS_D_Ta(ic) = 0
        RIS_D_Mr(ic) = 0 : RIS_D_Nr(ic) = 0 : RIS_D_Tr(ic) = 0 : RIS_D_FS(ic) = Double.PositiveInfinity
        Dim hd As Double = ESG1_dent_alt
        If hd <= 0 Then Return
        Dim zb As Double = Math.Min(cp2_cz(3, 0), cp2_cz(2, 0))
        ' The soil layer is read at the tooth's mid-depth below the lower base corner.
        Dim it As Integer = IndiceTerrenoDaQuota_(zb - 0.5 * hd)
        If it < 0 Then Return
        Dim cc, cphi, csu, cqu As Double
        ImpostaDatiSpinteCoefTerreno(ic, cc, cphi, csu, cqu)
        Dim phi As Double = Math.Atan(Math.Tan(TRF1_ter_phi(it) * Math.PI / 180.0) / cphi) * 180.0 / Math.PI
        ' Coulomb Kp with the design angle and the other three arguments at 0.
        Dim kp As Double = Geo.KpCoulomb(phi, 0, 0, 0)
        Dim D As Double = Math.Max(QuotaTerrenoValle(cp2_cx(3, 0)) - zb, 0)
        Dim g As Double = TRF1_ter_g_d(it)
        Dim L As Double = ESG1_intmod_val
        ' Passive thrust on the tooth face from depth D to D + hd, times L. Example: Kp = 3, γ =
        ' 18, D = 1, hd = 0.5 and L = 1 give 0.5 × 3 × 18 × (2.25 − 1) = 33.75.
        RIS_D_Tr(ic) = 0.5 * kp * g * ((D + hd) ^ 2 - D ^ 2) * L
        Dim attr As Double = RIS_ReazVert_F(ic) * Math.Tan(phi * Math.PI / 180.0) * FEM_temp_AttrFT
        ' The tooth takes only the horizontal reaction left over after base friction, never a
        ' negative share.
        RIS_D_Ta(ic) = Math.Max(Math.Abs(RIS_ReazOriz_F(ic)) - attr, 0)
        RIS_D_Na(ic) = 0
        ' The action is taken at the tooth's mid-height, giving a lever arm of hd/2 from the
        ' attachment.
        RIS_D_Ma(ic) = RIS_D_Ta(ic) * hd * 0.5
        ' momento della resistenza passiva (trapezio da D a D + hd) rispetto all'attacco del dente
        RIS_D_Mr(ic) = RIS_D_Tr(ic) * hd * (3 * D + 2 * hd) / (3 * (2 * D + hd))
        If RIS_D_Ta(ic) > 0 Then RIS_D_FS(ic) = RIS_D_Tr(ic) / RIS_D_Ta(ic)
    End Sub

    ''' <summary>Pressione orizzontale (sup) e verticale (inf) del terreno sul fusto alla quota z nel caso icas.</summary>
    Public Sub LeggiPressioniTerrenoDaQuota(ByVal z As Double, ByVal icas As Integer, ByRef sup As Double, ByRef inf As Double)
        ' Both outputs stay 0 when there is no finite element model or no matching node.
        sup = 0 : inf = 0
        If f2d Is Nothing Then Return
        Dim ya As Double = Double.MaxValue, yb As Double = Double.MinValue
        Dim na As Integer = -1, nb As Integer = -1
        ' Only the first 200 nodes are scanned, and a node is skipped when EstraiStringaDaTesto
        ' returns False for key "concio" on its info text. The nearest nodes at or above z and at
        ' or below z are tracked.
        For n As Integer = 1 To Math.Min(f2d.fem_nnod, 200)
            If Not MideVan03.FunzioniBanali.EstraiStringaDaTesto(f2d.fem_InfoNod(n), "concio", "", "=") Then Continue For
            Dim y As Double = f2d.fem_nod(n, 1)
            If y >= z AndAlso y < ya Then ya = y : na = n
            If y <= z AndAlso y > yb Then yb = y : nb = n
        Next
        If na < 0 AndAlso nb < 0 Then Return
        ' If z lies beyond every node on one side, the single nearest node is used for both sides,
        ' so the value is held constant rather than extrapolated.
        If na < 0 Then na = nb : ya = yb
        If nb < 0 Then nb = na : yb = ya
        ' Linear interpolation by node height. Example: ya = -1, yb = -2 and z = -1.25 give t =
        ' 0.25, so the result is 0.75·Pa + 0.25·Pb. Coincident heights give t = 0.
        Dim t As Double = If(ya - yb > 0.000001, (ya - z) / (ya - yb), 0)
        sup = ris_P_H(na, icas) + (ris_P_H(nb, icas) - ris_P_H(na, icas)) * t
        inf = ris_P_V(na, icas) + (ris_P_V(nb, icas) - ris_P_V(na, icas)) * t
    End Sub

#End Region

#Region " Tiranti "

    ''' <summary>
    ''' Punto finale del tratto di tirante che il modello a elementi finiti vincola: a distanza
    ''' pre (frazione) della lunghezza libera più metà del bulbo dalla testa sul paramento.
    ''' </summary>
    Public Function Pfinaletirante_(ByVal i As Integer, ByVal pre As Double) As G2dPunto
        ' The head lies on the valley profile at the anchor's quota. The offset starts along x
        ' with length (Llib + Lsig/2)·pre and is then rotated by the negated inclination in
        ' radians. Example: Llib = 10, Lsig = 6 and pre = 1 give 13.
        Dim p0 As New G2dPunto(Module1.CalcolaXprfV(ESG1_tirt_z(i)), ESG1_tirt_z(i))
        Dim v As G2dVettore = G2dVettore.VersoreIx
        v.Modulo = (ESG1_tirt_Llib(i) + 0.5 * ESG1_tirt_Lsig(i)) * pre
        v.Ruota(-ESG1_tirt_incl(i) * Math.PI / 180)
        Return p0 + v
    End Function

    ''' <summary>Fattori di correlazione ξa3 e ξa4 (NTC tab. 6.6.III) per n profili di indagine.</summary>
    Public Sub coeff_correlazione_tiranti(ByVal n As Integer, ByRef a3 As Double, ByRef a4 As Double)
        ' Zero or negative counts use the single-profile factors, and five or more share the last
        ' pair.
        Select Case n
            Case Is <= 1 : a3 = NOR_NTC_csi3_a1 : a4 = NOR_NTC_csi4_a1
            Case 2 : a3 = NOR_NTC_csi3_a2 : a4 = NOR_NTC_csi4_a2
            Case 3 : a3 = NOR_NTC_csi3_a3 : a4 = NOR_NTC_csi4_a3
            Case 4 : a3 = NOR_NTC_csi3_a4 : a4 = NOR_NTC_csi4_a4
            Case Else : a3 = NOR_NTC_csi3_a5 : a4 = NOR_NTC_csi4_a5
        End Select
    End Sub

#End Region

#Region " Sisma "

    Public Function ConvertiCS_NTC(ByVal c As Sisma_CatSott) As NorNTC14gen08.CategoriaSottosuolo
        ' The NTC enum is offset by one, so member value 0 of Sisma_CatSott maps to value 1. Both
        ' enums must keep the same order.
        Return CType(CInt(c) + 1, NorNTC14gen08.CategoriaSottosuolo)
    End Function

    Public Function ConvertiCT_NTC(ByVal c As Sisma_CatTopo) As NorNTC14gen08.CategoriaTopografica
        Return CType(CInt(c) + 1, NorNTC14gen08.CategoriaTopografica)
    End Function

    ''' <summary>
    ''' The EC conversions map by the same integer value, so the member orders must match exactly.
    ''' </summary>
    Public Function ConvertiCS_EC(ByVal c As Sisma_CoeTerrEC) As NorEC8p1v2009.CategoriaSuolo
        Return CType(CInt(c), NorEC8p1v2009.CategoriaSuolo)
    End Function

    Public Function ConvertiTS_EC(ByVal t As Sisma_TipoSpettroEC) As NorEC8p1v2009.TipoSpettro
        Return CType(CInt(t), NorEC8p1v2009.TipoSpettro)
    End Function

#End Region

End Module
End Namespace
