Namespace TorreVik
''' <summary>
''' Geometria del muro (contorni, profili del terreno, poligoni degli strati), sezioni del fusto e
''' della fondazione, materiali della fondazione e dei materiali derivati dalla classe, ferri e
''' punti di applicazione dei carichi della struttura.
''' </summary>
Module Module1

#Region " Materiali della fondazione "

    ' La fondazione usa i propri materiali se richiesto (MAT1_*_usa_fnd), altrimenti quelli del fusto.
    Public Function MAT1_NTC_cls_fck_fnd_() As Double
        ' Each foundation getter returns the foundation-specific value when its "usa_fnd" flag is
        ' set and the stem value otherwise, so callers always read the foundation value through
        ' these functions rather than the raw fields.
        Return If(MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_fck_fnd, MAT1_NTC_cls_fck)
    End Function
    Public Function MAT1_NTC_cls_fcd_fnd_() As Double
        Return If(MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_fcd_fnd, MAT1_NTC_cls_fcd)
    End Function
    Public Function MAT1_NTC_cls_gammac_fnd_() As Double
        Return If(MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_gammac_fnd, MAT1_NTC_cls_gammac)
    End Function
    Public Function MAT1_NTC_cls_gamma_fnd_() As Double
        Return If(MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_gamma_fnd, MAT1_NTC_cls_gamma)
    End Function
    Public Function MAT1_NTC_cls_E_fnd_() As Double
        Return If(MAT1_NTC_cls_usa_fnd, MAT1_NTC_cls_E_fnd, MAT1_NTC_cls_E)
    End Function
    Public Function MAT1_NTC_pie_fk_fnd_() As Double
        Return If(MAT1_NTC_pie_usa_fnd, MAT1_NTC_pie_fk_fnd, MAT1_NTC_pie_fk)
    End Function
    Public Function MAT1_NTC_pie_fvk0_fnd_() As Double
        ' In the masonry branch the fallback is the stem's fvk0i field, not a plain fvk0 field, so
        ' changing the stem's fvk0i also changes the foundation value whenever the flag is off.
        Return If(MAT1_NTC_pie_usa_fnd, MAT1_NTC_pie_fvk0_fnd, MAT1_NTC_pie_fvk0i)
    End Function
    Public Function MAT1_NTC_pie_gammaM_fnd_() As Double
        Return If(MAT1_NTC_pie_usa_fnd, MAT1_NTC_pie_gammaM_fnd, MAT1_NTC_pie_gammaM)
    End Function
    Public Function MAT1_NTC_pie_gammaMs_fnd_() As Double
        Return If(MAT1_NTC_pie_usa_fnd, MAT1_NTC_pie_gammaMs_fnd, MAT1_NTC_pie_gammaMs)
    End Function
    Public Function MAT1_NTC_pie_gamma_fnd_() As Double
        Return If(MAT1_NTC_pie_usa_fnd, MAT1_NTC_pie_gamma_fnd, MAT1_NTC_pie_gamma)
    End Function
    Public Function MAT1_NTC_pie_E_fnd_() As Double
        Return If(MAT1_NTC_pie_usa_fnd, MAT1_NTC_pie_E_fnd, MAT1_NTC_pie_E)
    End Function

    Public Function MAT1_EC_cls_fck_fnd_() As Double
        Return If(MAT1_EC_cls_usa_fnd, MAT1_EC_cls_fck_fnd, MAT1_EC_cls_fck)
    End Function
    Public Function MAT1_EC_cls_fcd_fnd_() As Double
        Return If(MAT1_EC_cls_usa_fnd, MAT1_EC_cls_fcd_fnd, MAT1_EC_cls_fcd)
    End Function
    Public Function MAT1_EC_cls_gammac_fnd_() As Double
        Return If(MAT1_EC_cls_usa_fnd, MAT1_EC_cls_gammac_fnd, MAT1_EC_cls_gammac)
    End Function
    Public Function MAT1_EC_cls_gamma_fnd_() As Double
        Return If(MAT1_EC_cls_usa_fnd, MAT1_EC_cls_gamma_fnd, MAT1_EC_cls_gamma)
    End Function
    Public Function MAT1_EC_cls_E_fnd_() As Double
        Return If(MAT1_EC_cls_usa_fnd, MAT1_EC_cls_E_fnd, MAT1_EC_cls_E)
    End Function
    Public Function MAT1_EC_pie_fk_fnd_() As Double
        Return If(MAT1_EC_pie_usa_fnd, MAT1_EC_pie_fk_fnd, MAT1_EC_pie_fk)
    End Function
    Public Function MAT1_EC_pie_fvk0_fnd_() As Double
        Return If(MAT1_EC_pie_usa_fnd, MAT1_EC_pie_fvk0_fnd, MAT1_EC_pie_fvk0i)
    End Function
    Public Function MAT1_EC_pie_gammaM_fnd_() As Double
        Return If(MAT1_EC_pie_usa_fnd, MAT1_EC_pie_gammaM_fnd, MAT1_EC_pie_gammaM)
    End Function
    Public Function MAT1_EC_pie_gammaMs_fnd_() As Double
        Return If(MAT1_EC_pie_usa_fnd, MAT1_EC_pie_gammaMs_fnd, MAT1_EC_pie_gammaMs)
    End Function
    Public Function MAT1_EC_pie_gamma_fnd_() As Double
        Return If(MAT1_EC_pie_usa_fnd, MAT1_EC_pie_gamma_fnd, MAT1_EC_pie_gamma)
    End Function
    Public Function MAT1_EC_pie_E_fnd_() As Double
        Return If(MAT1_EC_pie_usa_fnd, MAT1_EC_pie_E_fnd, MAT1_EC_pie_E)
    End Function

#End Region

#Region " Materiali dalla classe "

    ''' <summary>Modulo elastico secante del calcestruzzo (daN/cm2) da fck (daN/cm2): 22000 (fcm/10)^0.3 MPa.</summary>
    Private Function ModuloCls(ByVal fck As Double) As Double
        ' fck in daN/cm2 is divided by 10 to get MPa, 8 is added to give fcm, and the result is
        ' scaled back by 10 to daN/cm2. For example, fck = 250 gives 25 MPa, then 33/10 = 3.3, and
        ' 3.3^0.3 ≈ 1.431, so 22000 × 1.431 ≈ 31476 MPa, or about 314760 daN/cm2.
        Return 10.0 * 22000.0 * Math.Pow((fck / 10.0 + 8.0) / 10.0, 0.3)
    End Function

    ''' <summary>
    ''' Calcestruzzo del fusto dalla classe di indice tipo (0: valori dell'utente): fck, fcd,
    ''' modulo elastico e deformazioni limite, per le NTC e per l'Eurocodice.
    ''' </summary>
    Public Sub CalcolaValoriCls(ByVal tipo As Integer)
        ' The class index is stored for both codes, so the NTC and EC data always share the same
        ' class selection.
        MAT1_NTC_cls_tipoCls = tipo : MAT1_EC_cls_tipoCls = tipo
        ' With tipo 0 the user's fck, description and strain limits stay as they are, but fcd and
        ' E below are still recomputed from the current fck. Index tipo maps to enum value tipo +
        ' 1.
        If tipo > 0 Then
            Dim c As NorNTC14gen08.ClasseCLS = CType(tipo + 1, NorNTC14gen08.ClasseCLS)
            MAT1_NTC_cls_fck = NorNTC14gen08.ClsFck(c)
            MAT1_NTC_cls_descr = NorNTC14gen08.ClsNome(c)
            MAT1_NTC_cls_epsilonC2 = 0.002 : MAT1_NTC_cls_epsilonCu2 = 0.0035
        End If
        ' fcd is recomputed from fck on every call using the current gammac and alfacc, so those
        ' partial factors must already be set before calling.
        MAT1_NTC_cls_fcd = NorNTC14gen08.ClsFcd(MAT1_NTC_cls_fck, MAT1_NTC_cls_gammac, MAT1_NTC_cls_alfacc)
        MAT1_NTC_cls_E = ModuloCls(MAT1_NTC_cls_fck)
        ' The EC block copies fck, description, unit weight and strains from NTC but computes fcd
        ' with its own EC gammac and alfacc, so the two fcd values can differ for the same class.
        MAT1_EC_cls_fck = MAT1_NTC_cls_fck : MAT1_EC_cls_descr = MAT1_NTC_cls_descr
        MAT1_EC_cls_gamma = MAT1_NTC_cls_gamma
        MAT1_EC_cls_epsilonC2 = MAT1_NTC_cls_epsilonC2 : MAT1_EC_cls_epsilonCu2 = MAT1_NTC_cls_epsilonCu2
        MAT1_EC_cls_fcd = NorNTC14gen08.ClsFcd(MAT1_EC_cls_fck, MAT1_EC_cls_gammac, MAT1_EC_cls_alfacc)
        MAT1_EC_cls_E = MAT1_NTC_cls_E
    End Sub

    ''' <summary>Calcestruzzo della fondazione dalla classe di indice tipo (0: valori dell'utente).</summary>
    Public Sub CalcolaValoriCls_fnd(ByVal tipo As Integer)
        ' Same procedure as CalcolaValoriCls, applied only to the "_fnd" fields. The stem values
        ' are not touched.
        MAT1_NTC_cls_tipoCls_fnd = tipo : MAT1_EC_cls_tipoCls_fnd = tipo
        If tipo > 0 Then
            Dim c As NorNTC14gen08.ClasseCLS = CType(tipo + 1, NorNTC14gen08.ClasseCLS)
            MAT1_NTC_cls_fck_fnd = NorNTC14gen08.ClsFck(c)
            MAT1_NTC_cls_descr_fnd = NorNTC14gen08.ClsNome(c)
            MAT1_NTC_cls_epsilonC2_fnd = 0.002 : MAT1_NTC_cls_epsilonCu2_fnd = 0.0035
        End If
        MAT1_NTC_cls_fcd_fnd = NorNTC14gen08.ClsFcd(MAT1_NTC_cls_fck_fnd, MAT1_NTC_cls_gammac_fnd, MAT1_NTC_cls_alfacc_fnd)
        MAT1_NTC_cls_E_fnd = ModuloCls(MAT1_NTC_cls_fck_fnd)
        MAT1_EC_cls_fck_fnd = MAT1_NTC_cls_fck_fnd : MAT1_EC_cls_descr_fnd = MAT1_NTC_cls_descr_fnd
        MAT1_EC_cls_gamma_fnd = MAT1_NTC_cls_gamma_fnd
        MAT1_EC_cls_epsilonC2_fnd = MAT1_NTC_cls_epsilonC2_fnd : MAT1_EC_cls_epsilonCu2_fnd = MAT1_NTC_cls_epsilonCu2_fnd
        MAT1_EC_cls_fcd_fnd = NorNTC14gen08.ClsFcd(MAT1_EC_cls_fck_fnd, MAT1_EC_cls_gammac_fnd, MAT1_EC_cls_alfacc_fnd)
        MAT1_EC_cls_E_fnd = MAT1_NTC_cls_E_fnd
    End Sub

    ''' <summary>Acciaio dalla classe di indice tipo (0: valori dell'utente): fyd, ftk, fud e deformazioni.</summary>
    Public Sub CalcolaValoriAcc(ByVal tipo As Integer)
        ' Like the concrete routines, tipo > 0 overwrites fyk, ftk, E and the ultimate strain,
        ' while tipo 0 keeps the user's values and only recomputes the derived ones.
        MAT1_NTC_acc_tipoAcc = tipo : MAT1_EC_acc_tipoAcc = tipo
        If tipo > 0 Then
            Dim b As NorNTC14gen08.ClasseBar = CType(tipo + 1, NorNTC14gen08.ClasseBar)
            MAT1_NTC_acc_fyk = NorNTC14gen08.BarFyk(b)
            MAT1_NTC_acc_descr = NorNTC14gen08.BarNome(b)
            ' ftk is tied to fyk only for a catalogue class. For example, fyk = 4500 gives ftk =
            ' 5175. With tipo 0 the user's ftk is kept.
            MAT1_NTC_acc_ftk = 1.15 * MAT1_NTC_acc_fyk
            MAT1_NTC_acc_E = 2000000.0
            MAT1_NTC_acc_epsilonUD = 0.0675
        End If
        MAT1_NTC_acc_fyd = NorNTC14gen08.BarFyd(MAT1_NTC_acc_fyk, MAT1_NTC_acc_gammaS)
        ' fud divides ftk by gammaS, so gammaS must be non-zero before calling.
        MAT1_NTC_acc_fud = MAT1_NTC_acc_ftk / MAT1_NTC_acc_gammaS
        ' The E > 0 guard avoids a division by zero and yields a yield strain of 0 when no modulus
        ' has been given.
        MAT1_NTC_acc_epsilonYD = If(MAT1_NTC_acc_E > 0, MAT1_NTC_acc_fyd / MAT1_NTC_acc_E, 0)
        MAT1_EC_acc_fyk = MAT1_NTC_acc_fyk : MAT1_EC_acc_descr = MAT1_NTC_acc_descr
        MAT1_EC_acc_ftk = MAT1_NTC_acc_ftk : MAT1_EC_acc_E = MAT1_NTC_acc_E
        MAT1_EC_acc_epsilonUD = MAT1_NTC_acc_epsilonUD
        ' EC fyd and fud use the EC gammaS, which this routine never copies from NTC.
        MAT1_EC_acc_fyd = NorNTC14gen08.BarFyd(MAT1_EC_acc_fyk, MAT1_EC_acc_gammaS)
        MAT1_EC_acc_fud = MAT1_EC_acc_ftk / MAT1_EC_acc_gammaS
        MAT1_EC_acc_epsilonYD = If(MAT1_EC_acc_E > 0, MAT1_EC_acc_fyd / MAT1_EC_acc_E, 0)
    End Sub

    ''' <summary>Calcestruzzo del fusto dalla base dei materiali.</summary>
    Public Sub AssegnaValoriCls(ByVal cls As EstMateriali.Calcestruzzo)
        ' A null material leaves every current value unchanged.
        If cls Is Nothing Then Return
        ' The fields must be written before the call to CalcolaValoriCls(0), because that call
        ' reads fck, gammac and alfacc to derive fcd and E. The strain limits are not set here, so
        ' the previous ones are kept and copied to EC.
        MAT1_NTC_cls_tipoCls = 0
        MAT1_NTC_cls_descr = cls.Descrizione
        MAT1_NTC_cls_fck = cls.Fck
        MAT1_NTC_cls_gamma = cls.PesoSpecifico
        MAT1_NTC_cls_gammac = cls.GammaC
        MAT1_NTC_cls_alfacc = cls.AlfaCC
        CalcolaValoriCls(0)
    End Sub

    ''' <summary>Calcestruzzo della fondazione dalla base dei materiali.</summary>
    Public Sub AssegnaValoriCls_fnd(ByVal cls As EstMateriali.Calcestruzzo)
        If cls Is Nothing Then Return
        MAT1_NTC_cls_tipoCls_fnd = 0
        MAT1_NTC_cls_descr_fnd = cls.Descrizione
        MAT1_NTC_cls_fck_fnd = cls.Fck
        MAT1_NTC_cls_gamma_fnd = cls.PesoSpecifico
        MAT1_NTC_cls_gammac_fnd = cls.GammaC
        MAT1_NTC_cls_alfacc_fnd = cls.AlfaCC
        CalcolaValoriCls_fnd(0)
    End Sub

    ''' <summary>Acciaio dalla base dei materiali.</summary>
    Public Sub AssegnaValoriAcc(ByVal acc As EstMateriali.Acciaio)
        ' A null steel leaves the current values unchanged. tipo 0 makes CalcolaValoriAcc keep the
        ' assigned fyk, ftk, E and strain and only derive fyd, fud and the yield strain.
        If acc Is Nothing Then Return
        MAT1_NTC_acc_tipoAcc = 0
        MAT1_NTC_acc_descr = acc.Descrizione
        MAT1_NTC_acc_fyk = acc.Fyk
        MAT1_NTC_acc_ftk = acc.Ftk
        MAT1_NTC_acc_E = acc.E
        MAT1_NTC_acc_gammaS = acc.GammaS
        MAT1_NTC_acc_epsilonUD = acc.EpsUd
        CalcolaValoriAcc(0)
    End Sub

    ''' <summary>Muratura del fusto dalla base dei materiali.</summary>
    Public Sub AssegnaValoriMuratura()
        ' Reads the single masonry record of the global material data, and returns without changes
        ' when there is none.
        Dim m As EstMateriali.DatiMuratura = g_dp.PropMateriali.Muratura
        If m Is Nothing Then Return
        ' The one Fvk0 of the record fills both the "i" and "e" shear strengths. The gammaM
        ' factors are not touched.
        MAT1_NTC_pie_descr = m.Descrizione : MAT1_NTC_pie_fk = m.Fk : MAT1_NTC_pie_fvk0i = m.Fvk0 : MAT1_NTC_pie_fvk0e = m.Fvk0
        MAT1_NTC_pie_E = m.E : MAT1_NTC_pie_gamma = m.PesoSpecifico
        MAT1_EC_pie_descr = m.Descrizione : MAT1_EC_pie_fk = m.Fk : MAT1_EC_pie_fvk0i = m.Fvk0 : MAT1_EC_pie_fvk0e = m.Fvk0
        MAT1_EC_pie_E = m.E : MAT1_EC_pie_gamma = m.PesoSpecifico
    End Sub

    ''' <summary>Muratura della fondazione dalla base dei materiali.</summary>
    Public Sub AssegnaValoriMuratura_fnd()
        Dim m As EstMateriali.DatiMuratura = g_dp.PropMateriali.Muratura
        If m Is Nothing Then Return
        ' Fills the foundation masonry fields from the same record used for the stem, so both get
        ' identical values. The "usa_fnd" flags still decide whether the getters above use them.
        MAT1_NTC_pie_descr_fnd = m.Descrizione : MAT1_NTC_pie_fk_fnd = m.Fk : MAT1_NTC_pie_fvk0_fnd = m.Fvk0
        MAT1_NTC_pie_E_fnd = m.E : MAT1_NTC_pie_gamma_fnd = m.PesoSpecifico
        MAT1_EC_pie_descr_fnd = m.Descrizione : MAT1_EC_pie_fk_fnd = m.Fk : MAT1_EC_pie_fvk0_fnd = m.Fvk0
        MAT1_EC_pie_E_fnd = m.E : MAT1_EC_pie_gamma_fnd = m.PesoSpecifico
    End Sub

#End Region

#Region " Ferri "

    ''' <summary>Lunghezza della forma del ferro i (somma dei tratti tra i vertici).</summary>
    Public Function LunghezzaFormaFerro_(ByVal i As Integer) As Double
        ' Sums the 3D lengths of consecutive vertex pairs. For example, (0,0,0), (3,4,0), (3,4,12)
        ' gives 5 + 12 = 17. A shape with fewer than two vertices returns 0.
        Dim l As Double = 0
        For v As Integer = 0 To fe1_nrover(i) - 2
            l += Math.Sqrt((fe1_Xfor(i, v + 1) - fe1_Xfor(i, v)) ^ 2 + (fe1_Yfor(i, v + 1) - fe1_Yfor(i, v)) ^ 2 + (fe1_Zfor(i, v + 1) - fe1_Zfor(i, v)) ^ 2)
        Next
        Return l
    End Function

    ''' <summary>Elimina il ferro i: i successivi scalano di un posto.</summary>
    Public Sub Elimina_Ferro(ByVal i As Integer)
        ' Indices outside 0..fe1_nrofor-1 are ignored.
        If i < 0 OrElse i >= fe1_nrofor Then Return
        For k As Integer = i To fe1_nrofor - 2
            fe1_nrover(k) = fe1_nrover(k + 1)
            ' All 21 vertex slots are shifted whatever the vertex count, so each shape keeps its
            ' full coordinate array.
            For v As Integer = 0 To 20
                fe1_Xfor(k, v) = fe1_Xfor(k + 1, v) : fe1_Yfor(k, v) = fe1_Yfor(k + 1, v) : fe1_Zfor(k, v) = fe1_Zfor(k + 1, v)
            Next
            fe1_diamet(k) = fe1_diamet(k + 1) : fe1_nrofer(k) = fe1_nrofer(k + 1)
            fe1_Xfin(k) = fe1_Xfin(k + 1) : fe1_Yfin(k) = fe1_Yfin(k + 1) : fe1_Zfin(k) = fe1_Zfin(k + 1)
            fe1_regcaI(k) = fe1_regcaI(k + 1) : fe1_regcaF(k) = fe1_regcaF(k + 1)
            fe1_contin(k) = fe1_contin(k + 1) : fe1_gruppo(k) = fe1_gruppo(k + 1)
            fe1_tipfer(k) = fe1_tipfer(k + 1) : fe1_etiche(k) = fe1_etiche(k + 1)
            fe1_Xesp(k) = fe1_Xesp(k + 1) : fe1_Zesp(k) = fe1_Zesp(k + 1)
        Next
        ' The former last entry keeps its data but falls outside the count, which is what all
        ' loops over fe1_nrofor use.
        fe1_nrofor -= 1
    End Sub

#End Region

#Region " Geometria "

    ''' <summary>Ascissa del paramento di valle (contorno di valle del muro) alla quota z.</summary>
    Public Function CalcolaXprfV(ByVal z As Double) As Double
        Return AscissaContorno(poldb_prfV_muro, z)
    End Function

    ''' <summary>Ascissa del primo tratto del contorno che attraversa la quota z.</summary>
    Private Function AscissaContorno(ByVal pl As G2dPolilinea, ByVal z As Double) As Double
        ' A missing or empty polyline yields 0.
        If pl Is Nothing OrElse pl.NumVertici = 0 Then Return 0
        For i As Integer = 0 To pl.NumVertici - 2
            Dim a As G2dPunto = pl.Vertice(i), b As G2dPunto = pl.Vertice(i + 1)
            ' Takes the first segment whose y range contains z, inclusive at both ends, so at a
            ' shared vertex the earlier segment wins.
            If (z <= a.y AndAlso z >= b.y) OrElse (z >= a.y AndAlso z <= b.y) Then
                ' For a horizontal segment the start x is returned, which avoids dividing by zero.
                If Math.Abs(b.y - a.y) < 0.000001 Then Return a.x
                ' Linear interpolation. For example, a = (10, 0), b = (20, -100) and z = -25 give
                ' 10 + 10 × (-25)/(-100) = 12.5.
                Return a.x + (b.x - a.x) * (z - a.y) / (b.y - a.y)
            End If
        Next
        ' If no segment spans z, the x of the last vertex is returned.
        Return pl.Vertice(pl.NumVertici - 1).x
    End Function

    ''' <summary>
    ''' Area e inerzia (flessione nel piano del muro) della sezione del fusto alla quota z, con
    ''' estremi e baricentro dello spessore; sezione nulla fuori dal fusto.
    ''' </summary>
    Public Sub AreaJbSezElv_daZ(ByVal z As Double, ByRef A As Double, ByRef J As Double,
                                Optional ByRef ymin As Double = 0, Optional ByRef ymax As Double = 0,
                                Optional ByRef yg As Double = 0, Optional ByRef bw As Double = 0)
        ' Only A and J are zeroed. On an early return the optional outputs keep whatever the
        ' caller passed in.
        A = 0 : J = 0
        ' A negative segment index means z lies outside the stem, so the section is null.
        Dim ic As Integer = co3_concio_da_z_(z, 0)
        If ic < 0 Then Return
        Dim zs, zi As Double
        co3_estremi_z(ic, zs, zi)
        ' The intermediate section is built between the top and bottom sections of that segment
        ' and written into slot se2_nro. AggiornaGeometria's property loop stops at se2_nro - 1,
        ' so that slot is never overwritten there, and the results are read back from it.
        If Not se3_calcola_sezione_intermedia_(se2_nro, z, ESG1_elev_punSez_sup(ic), zs, ESG1_elev_punSez_inf(ic), zi) Then Return
        A = se2_Acls(se2_nro, 0)
        J = se2_jzgcls(se2_nro, 0)
        ymin = se2_ymin(se2_nro, 0) : ymax = se2_ymax(se2_nro, 0)
        yg = se2_ybar(se2_nro, 0) : bw = se2_bw(se2_nro)
    End Sub

    ''' <summary>Spessore della fondazione all'ascissa x: dal bordo superiore alla base.</summary>
    Private Function SpessoreFondazione(ByVal x As Double) As Double
        ' Outside the base span between corners 3 and 2, widened by a 1e-6 tolerance, the
        ' thickness is 0.
        If x < cp2_cx(3, 0) - 0.000001 OrElse x > cp2_cx(2, 0) + 0.000001 Then Return 0
        Dim lb As Double = cp2_cx(2, 0) - cp2_cx(3, 0)
        ' The base level is interpolated along the base edge from corner 3 to corner 2. If that
        ' span has zero length, corner 3's level is used.
        Dim ybase As Double = If(lb > 0, cp2_cz(3, 0) + (cp2_cz(2, 0) - cp2_cz(3, 0)) * (x - cp2_cx(3, 0)) / lb, cp2_cz(3, 0))
        ' The top is corner 0's level. With the corners from AggiornaGeometria this gives hf. For
        ' example, H = 300 and hf = 50 give -300 - (-350) = 50.
        Return cp2_cz(0, 0) - ybase
    End Function

    ''' <summary>Area e inerzia della sezione della fondazione (larga il modulo) all'ascissa x.</summary>
    Public Sub AreaJbSezFond_daX(ByVal x As Double, ByRef A As Double, ByRef J As Double,
                                 Optional ByRef h As Double = 0, Optional ByRef b As Double = 0,
                                 Optional ByRef y0 As Double = 0, Optional ByRef y1 As Double = 0)
        h = SpessoreFondazione(x)
        ' The section is a rectangle as wide as ESG1_intmod_val. For example, b = 100 and h = 50
        ' give A = 5000 and J = 100 × 50³/12 ≈ 1041667. Outside the footprint h = 0, so A and J
        ' are 0.
        b = ESG1_intmod_val
        A = b * h
        J = b * h ^ 3 / 12.0
        ' y1 is the top of the foundation and y0 = y1 - h its underside.
        y1 = cp2_cz(0, 0) : y0 = y1 - h
    End Sub

    ''' <summary>
    ''' Punto di applicazione del carico puntuale j della struttura: sul fusto alla quota
    ''' -CAR1_Spun_X (tipo 0), sul bordo superiore della fondazione a distanza CAR1_Spun_X dal
    ''' bordo di monte (tipo 1) o di valle (tipo 2).
    ''' </summary>
    Public Function CalcolaPuntoCaricoPuntualeStruttura(ByVal j As Integer) As G2dPunto
        Select Case CAR1_Spun_x_tipo(j)
            Case 1
                ' Tipo 1 measures CAR1_Spun_X from corner 2 towards decreasing x, at corner 1's
                ' level.
                Return New G2dPunto(cp2_cx(2, 0) - CAR1_Spun_X(j), cp2_cz(1, 0))
            Case 2
                ' Tipo 2 measures from corner 3 towards increasing x, at corner 4's level.
                Return New G2dPunto(cp2_cx(3, 0) + CAR1_Spun_X(j), cp2_cz(4, 0))
        End Select
        ' Any other tipo places the load on the stem at depth CAR1_Spun_X below the origin, midway
        ' between the two contours. For example, contour x values of -40 and -10 at z = -100 give
        ' x = -25.
        Dim z As Double = -CAR1_Spun_X(j)
        Dim xa As Double = AscissaContorno(poldb_prfV_muro, z)
        Dim xb As Double = AscissaContorno(poldb_prfM_muro, z)
        Return New G2dPunto(0.5 * (xa + xb), z)
    End Function

    ''' <summary>Tipo di fondazione secondo il tipo di muro: simmetrica per la muratura, con suole diverse altrimenti.</summary>
    Public Sub ImpostaFondazione()
        ' Masonry walls get foundation tipo 0, which AggiornaGeometria reads as equal projections
        ' on both sides using mensF_0_c. Other walls get tipo 1 with separate projections.
        If ESG1_tipo = Tipo_Muro.a_muratura Then
            ESG1_mensF_tipo = 0
            ' Non-positive sizes get defaults taken from the other layout. For example, mensF_1_e
            ' = 0 gives c = 20, and mensF_1_h = 30 gives h = 50.
            If ESG1_mensF_0_c <= 0 Then ESG1_mensF_0_c = Math.Max(ESG1_mensF_1_e, 20)
            If ESG1_mensF_0_h <= 0 Then ESG1_mensF_0_h = Math.Max(ESG1_mensF_1_h, 50)
        Else
            ESG1_mensF_tipo = 1
            If ESG1_mensF_1_h <= 0 Then ESG1_mensF_1_h = Math.Max(ESG1_mensF_0_h, 50)
        End If
        ' The geometry is rebuilt at once, so the derived polygons match the new foundation
        ' settings.
        AggiornaGeometria()
    End Sub

    ''' <summary>
    ''' Ricostruisce la geometria dai dati: proprietà delle sezioni, spigoli della fondazione
    ''' (cp2), contorni di monte e di valle del muro, profili del terreno, poligono del muro e
    ''' poligoni degli strati, della falda e delle zone per la stabilità globale.
    ''' </summary>
    Public Sub AggiornaGeometria()
        ' With no stem segments, nothing is rebuilt and the previous geometry stays in place.
        If ESG1_elev_conc_num <= 0 Then Return
        ' Section properties must be computed first, because se2_ymin and se2_ymax are read below
        ' to place the contours.
        For s As Integer = 0 To se2_nro - 1
            se3_calcola_proprieta(s)
        Next

        ' paramenti del fusto dall'alto in basso
        Dim monte As New List(Of G2dPunto), valle As New List(Of G2dPunto)
        ' Each segment contributes its top and bottom points. x is the segment offset minus the
        ' section's ymin (first contour) or ymax (second). AggiungiDistinto merges the coincident
        ' point where one segment's bottom meets the next one's top.
        For ic As Integer = 0 To ESG1_elev_conc_num - 1
            Dim zs, zi As Double
            co3_estremi_z(ic, zs, zi)
            For e As Integer = 0 To 1
                Dim s As Integer = If(e = 0, ESG1_elev_punSez_sup(ic), ESG1_elev_punSez_inf(ic))
                Dim dx As Double = co3_delta_x_(ic, e)
                Dim y As Double = If(e = 0, zs, zi)
                AggiungiDistinto(monte, New G2dPunto(dx - se2_ymin(s, 0), y))
                AggiungiDistinto(valle, New G2dPunto(dx - se2_ymax(s, 0), y))
            Next
        Next
        Dim H As Double = co3_h_tot_()
        ' The last points of the two lists are the bottom ends of the stem, where the foundation
        ' attaches.
        Dim xb As Double = monte(monte.Count - 1).x, xf As Double = valle(valle.Count - 1).x

        ' fondazione: c suola di monte, e suola di valle, h spessore
        Dim c, e1, hf As Double
        If ESG1_mensF_tipo = 0 Then
            ' Tipo 0 uses mensF_0_c for both projections.
            c = ESG1_mensF_0_c : e1 = ESG1_mensF_0_c : hf = ESG1_mensF_0_h
        Else
            c = ESG1_mensF_1_c : e1 = ESG1_mensF_1_e : hf = ESG1_mensF_1_h
        End If
        ' The seven corners run from xb across the first projection, down to the base, along the
        ' base, up, and out to xf. Corners 5 and 6 coincide.
        Dim px() As Double = {xb, xb + c, xb + c, xf - e1, xf - e1, xf, xf}
        Dim pz() As Double = {-H, -H, -H - hf, -H - hf, -H, -H, -H}
        For k As Integer = 0 To 6
            cp2_cx(k, 0) = px(k) : cp2_cz(k, 0) = pz(k)
        Next

        ' contorni del muro a monte e a valle, dalla testa
        poldb_prfM_muro = New G2dPolilinea
        For Each p As G2dPunto In monte
            poldb_prfM_muro.Aggiungi(p)
        Next
        ' A projection point is added only when c > 0. Otherwise the contour drops straight from
        ' the stem to the base without a duplicate vertex.
        If c > 0 Then poldb_prfM_muro.Aggiungi(New G2dPunto(xb + c, -H))
        poldb_prfM_muro.Aggiungi(New G2dPunto(xb + c, -H - hf))
        poldb_prfV_muro = New G2dPolilinea
        For Each p As G2dPunto In valle
            poldb_prfV_muro.Aggiungi(p)
        Next
        If e1 > 0 Then poldb_prfV_muro.Aggiungi(New G2dPunto(xf - e1, -H))
        poldb_prfV_muro.Aggiungi(New G2dPunto(xf - e1, -H - hf))
        ' The base segment joins the two bottom corners, from the xf side to the xb side.
        poldb_prf_baseF = New G2dSegmento(New G2dPunto(xf - e1, -H - hf), New G2dPunto(xb + c, -H - hf))

        ' muro
        poldb_muro = New G2dPoligono
        For Each p As G2dPunto In valle
            poldb_muro.Aggiungi(p)
        Next
        If e1 > 0 Then poldb_muro.Aggiungi(New G2dPunto(px(4), pz(4)))
        poldb_muro.Aggiungi(New G2dPunto(px(3), pz(3)))
        poldb_muro.Aggiungi(New G2dPunto(px(2), pz(2)))
        If c > 0 Then poldb_muro.Aggiungi(New G2dPunto(px(1), pz(1)))
        For i As Integer = monte.Count - 1 To 0 Step -1
            poldb_muro.Aggiungi(monte(i))
        Next

        ' terreno di monte: dalla testa del paramento verso le x crescenti
        Dim ext As Double = 3 * (H + hf) + 1000
        poldb_prfM = New G2dPolilinea
        poldb_prfM.Aggiungi(monte(0))
        For k As Integer = 0 To TRF1_prf_M_num - 1
            ' Only profile points beyond the head x are kept, in input order.
            If TRF1_prf_M_x(k) > monte(0).x Then poldb_prfM.Aggiungi(New G2dPunto(TRF1_prf_M_x(k), TRF1_prf_M_z(k)))
        Next
        ' With no usable points the uphill ground is a horizontal line at head level, extended by
        ' ext.
        If poldb_prfM.NumVertici = 1 Then poldb_prfM.Aggiungi(New G2dPunto(monte(0).x + ext, monte(0).y))
        ' terreno di valle: dal paramento di valle verso le x decrescenti
        Dim zv As Double = If(TRF1_prf_V_num > 0, TRF1_prf_V_z(0), -H)
        poldb_prfV = New G2dPolilinea
        ' The downhill profile starts where the valle contour crosses level zv.
        poldb_prfV.Aggiungi(New G2dPunto(CalcolaXprfV(zv), zv))
        For k As Integer = 0 To TRF1_prf_V_num - 1
            If TRF1_prf_V_x(k) < poldb_prfV.Vertice(0).x Then poldb_prfV.Aggiungi(New G2dPunto(TRF1_prf_V_x(k), TRF1_prf_V_z(k)))
        Next
        If poldb_prfV.NumVertici = 1 Then poldb_prfV.Aggiungi(New G2dPunto(poldb_prfV.Vertice(0).x - ext, zv))

        ' parti interrate dei contorni (escluse dalle superfici di scivolamento)
        poldb_prfMi_muro = poldb_prfM_muro.Clone
        poldb_prfVi_muro = New G2dPolilinea
        For i As Integer = 0 To poldb_prfV_muro.NumVertici - 1
            If poldb_prfV_muro.Vertice(i).y <= zv + 0.000001 Then poldb_prfVi_muro.Aggiungi(poldb_prfV_muro.Vertice(i))
        Next
        ' The reference level is set to the head of the stem, the first vertex of the uphill
        ' profile.
        ESG1_elev_conc_z_pf = poldb_prfM.Vertice(0).y

        ' terreno attorno al muro: piano di valle, paramento e fondazione, piano di monte
        Dim zfondo As Double = -H - hf - 2 * (H + hf) - 500
        ' The soil polygon runs from the far valley end to the wall, down the buried valle
        ' contour, up the monte contour, out along the uphill profile, and down to zfondo on both
        ' sides.
        Dim ter As New G2dPoligono
        For i As Integer = poldb_prfV.NumVertici - 1 To 0 Step -1
            ter.Aggiungi(poldb_prfV.Vertice(i))
        Next
        For i As Integer = 0 To poldb_prfVi_muro.NumVertici - 1
            ' Vertices at zv are skipped because the valley profile already starts on the contour
            ' at that level.
            If poldb_prfVi_muro.Vertice(i).y < zv - 0.000001 Then ter.Aggiungi(poldb_prfVi_muro.Vertice(i))
        Next
        For i As Integer = poldb_prfM_muro.NumVertici - 1 To 0 Step -1
            ter.Aggiungi(poldb_prfM_muro.Vertice(i))
        Next
        For i As Integer = 1 To poldb_prfM.NumVertici - 1
            ter.Aggiungi(poldb_prfM.Vertice(i))
        Next
        ter.Aggiungi(New G2dPunto(poldb_prfM.Vertice(poldb_prfM.NumVertici - 1).x, zfondo))
        ter.Aggiungi(New G2dPunto(poldb_prfV.Vertice(poldb_prfV.NumVertici - 1).x, zfondo))

        ' All 11 layer counts are reset, so layers removed since the last call drop out.
        For i As Integer = 0 To 10
            poldb_str_n(i) = 0
        Next
        ' At most 11 layers are built. The first has no upper limit, the last reaches below
        ' zfondo, and each layer i lies between TRF1_str_h(i) and TRF1_str_h(i + 1).
        For i As Integer = 0 To Math.Min(TRF1_str_num, 11) - 1
            Dim ztop As Double = If(i = 0, Double.MaxValue, TRF1_str_h(i))
            Dim zbot As Double = If(i = TRF1_str_num - 1, zfondo - 1, TRF1_str_h(i + 1))
            Dim pol As G2dPoligono = TagliaOrizzontale(TagliaOrizzontale(ter, ztop, True), zbot, False)
            ' A clip with fewer than 3 vertices leaves the layer count at 0, so the layer is
            ' treated as absent.
            If pol.NumVertici >= 3 Then
                poldb_str(0, i) = pol
                poldb_str_n(i) = 1
            End If
        Next
        ' The water table polygon is the soil below TRF1_fld_h_M, or an empty polygon when the
        ' water table is off.
        poldb_falda = If(TRF1_fld_si, TagliaOrizzontale(ter, TRF1_fld_h_M, True), New G2dPoligono)
        poldb_zona1_n = 0
        ' Each enabled zone is a triangle from its three points, with a count of 1.
        If TRF1_zona1_si Then poldb_zona1(0) = New G2dPoligono(New G2dPunto() {TRF1_zona1_p0, TRF1_zona1_p1, TRF1_zona1_p2}) : poldb_zona1_n = 1
        poldb_zona2_n = 0
        If TRF1_zona2_si Then poldb_zona2(0) = New G2dPoligono(New G2dPunto() {TRF1_zona2_p0, TRF1_zona2_p1, TRF1_zona2_p2}) : poldb_zona2_n = 1
    End Sub

    Private Sub AggiungiDistinto(ByVal l As List(Of G2dPunto), ByVal p As G2dPunto)
        ' A point within 1e-6 of the previous one is dropped, so shared segment ends appear only
        ' once.
        If l.Count > 0 AndAlso G2d.DistanzaPuntoPunto(l(l.Count - 1), p) < 0.000001 Then Return
        l.Add(p)
    End Sub

    ''' <summary>Parte del poligono sotto (sotto = True) o sopra la retta orizzontale y = z (Sutherland-Hodgman).</summary>
    Private Function TagliaOrizzontale(ByVal pol As G2dPoligono, ByVal z As Double, ByVal sotto As Boolean) As G2dPoligono
        Dim r As New G2dPoligono
        Dim n As Integer = pol.NumVertici
        For i As Integer = 0 To n - 1
            Dim a As G2dPunto = pol.Vertice(i), b As G2dPunto = pol.Vertice((i + 1) Mod n)
            ' Points exactly on the line count as inside for both sides, so a layer's boundary
            ' appears in the layers above and below it.
            Dim ina As Boolean = If(sotto, a.y <= z, a.y >= z)
            Dim inb As Boolean = If(sotto, b.y <= z, b.y >= z)
            If ina Then r.Aggiungi(a)
            If ina <> inb Then
                ' An edge crossing the line adds its intersection. Because exactly one end is
                ' inside, the two y values differ and the division is safe. For example, the edge
                ' from (0, 0) to (10, -20) with z = -5 crosses at x = 2.5. An empty polygon gives
                ' an empty result.
                r.Aggiungi(New G2dPunto(a.x + (b.x - a.x) * (z - a.y) / (b.y - a.y), z))
            End If
        Next
        Return r
    End Function

#End Region

End Module
End Namespace
