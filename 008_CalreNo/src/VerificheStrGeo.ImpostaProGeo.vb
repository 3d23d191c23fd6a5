' Transfers plinth and pile data from the global PL-prefixed arrays into ProGeo geotechnical
' models, and computes a direct bearing capacity for shallow footings. ImpostaPortaPalo fills a
' pile model with pile geometry, strata, water table, two load cases (maximum and minimum axial
' force) and an optional SPT series. ImpostaIperFond fills a footing model with geometry, strata,
' one load case and seismic settings, then calls VerCoe to decide whether an undrained check is
' added. ImpostaSuperfond needs no model; it reads soil values from PL9_ver and returns the
' applied pressure and factored drained and undrained limits through ByRef arguments. Both setup
' functions switch ControllaOgniDatoInserito off on entry and back on only after the last field is
' written.
Imports MideVan

Partial Module VerificheStrGeo


    ''' <summary>
    ''' Fills pp for pile section ipal of plinth ipm; ipalP indexes the inclination tables and the
    ''' PL9_ver force arrays. Returns True on every path.
    ''' </summary>
    Public Function ImpostaPortaPalo(ByVal pp As ProGeo.ModPortaPal, ByVal ipm As Integer, ByVal ipal As Integer, ByVal ipalP As Integer) As Boolean
        Dim i As Integer
        Dim ic As Integer, is_ As Integer

        ' Switched off before any field is written and restored only after the last assignment, so
        ' every intermediate, half-filled state is written with it off.
        pp.Dati.ControllaOgniDatoInserito = False


        ' Only the four listed pile types set the type and diameter; any other value leaves both
        ' as they were in pp.
        Select Case PL10_pal_cls_tipo(ipal)
            Case Tipo_Palo.elica_continua
                pp.Dati.PalTipologia = Geo.ModEsecPalo.ElicaContinua
                pp.Dati.PalDiametro = PL10_pal_cls_diam(ipal)
            Case Tipo_Palo.infisso
                pp.Dati.PalTipologia = Geo.ModEsecPalo.Infisso
                pp.Dati.PalDiametro = PL10_pal_cls_diam(ipal)
            Case Tipo_Palo.micropalo
                pp.Dati.PalTipologia = Geo.ModEsecPalo.Micropalo
                pp.Dati.PalDiametro = PL10_pal_cls_diam(ipal)
            Case Tipo_Palo.trivellato
                pp.Dati.PalTipologia = Geo.ModEsecPalo.Trivellato
                pp.Dati.PalDiametro = PL10_pal_cls_diam(ipal)
        End Select
        pp.Dati.PalLunghezza = PL10_pal_cls_lung(ipal)
        Dim iti As Integer = PL1_puntat_plinto(ipm)
        ' Inclination is stored with its sign reversed. iti selects the row of the shape-specific
        ' table, and plinth shapes other than square or rectangular leave the inclination
        ' unchanged.
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                pp.Dati.PalInclinazione = -PL10_quad_teta_palo(iti, ipalP)
            Case tipo_plinto.rettangolare
                pp.Dati.PalInclinazione = -PL10_rett_teta_palo(iti, ipalP)
        End Select
        ' The pile head sits at horizontal position 0, at the plinth elevation.
        pp.Dati.PalP0 = New G2dPunto(0, PL1_z_plinto(ipm))
        is_ = PL1_puntat_stra(ipm)

        'falde
        pp.Dati.FalNumero = 1
        pp.Dati.FalAttiva(0) = PL3_str_Falda(is_)
        pp.Dati.FalZ0(0) = PL3_str_quotaFalda(is_)
        ' The water table ends 300 below the pile tip, so it covers the whole pile length.
        pp.Dati.FalZ1(0) = PL1_z_plinto(ipm) - PL10_pal_cls_lung(ipal) - 300
        ' Strata are rebuilt from empty. Each layer runs from its own top down to the next layer's
        ' top, so quotas must decrease with the layer index.
        pp.Dati.StrSvuota()
        For i = 0 To PL3_str_num(is_) - 1
            pp.Dati.StrAggiungi()
            pp.Dati.StrZ0(i) = PL3_str_quota(i, is_)
            If i < PL3_str_num(is_) - 1 Then
                pp.Dati.StrZ1(i) = PL3_str_quota(i + 1, is_)
            Else
                ' The last layer gets a bottom 300 below its top, moved to 300 below the pile tip
                ' if the tip is deeper. Example: plinth at 0, pile length 1200, last top -800
                ' gives -1100; the tip at -1200 is lower, so the bottom becomes -1500.
                pp.Dati.StrZ1(i) = PL3_str_quota(PL3_str_num(is_) - 1, is_) - 300
                If PL1_z_plinto(ipm) - PL10_pal_cls_lung(ipal) < pp.Dati.StrZ1(i) Then
                    pp.Dati.StrZ1(i) = PL1_z_plinto(ipm) - PL10_pal_cls_lung(ipal) - 300
                End If
            End If
            pp.Dati.StrNome(i) = PL3_str_nome(i, is_)

            ic = PL3_str_punter(i, is_)
            ' Only cohesive and non-cohesive soils are mapped; any other soil type leaves this
            ' layer's type and class unset.
            Select Case PL3_tr_tipo(ic)
                Case tipo_terreno.coesivo
                    pp.Dati.StrTipo(i) = Geo.TipoTerreno.Coesivo
                    pp.Dati.StrClasseTerreno(i) = GeoClasseTerreno.ClasseArgillaMedia
                Case tipo_terreno.non_coesivo
                    pp.Dati.StrTipo(i) = Geo.TipoTerreno.Terreno
                    pp.Dati.StrClasseTerreno(i) = GeoClasseTerreno.ClasseSabbiaMedia
            End Select
            pp.Dati.StrGd(i) = PL3_tr_pesoVol(ic)
            pp.Dati.StrGt(i) = PL3_tr_pesoVolSat(ic)
            pp.Dati.StrCoe(i) = PL3_tr_coes(ic)
            pp.Dati.StrFi(i) = PL3_tr_angAttr(ic)
            pp.Dati.StrSu(i) = PL3_tr_resTaglio(ic)
        Next

        'sollecitazioni

        Dim ncmax, ncmin As Integer

        ' Load case indices of the combinations that give the maximum and minimum axial force on
        ' this pile.
        ncmax = PL9_ver(ipm).z_pali_Nmax_c(ipalP)
        ncmin = PL9_ver(ipm).z_pali_Nmin_c(ipalP)

        pp.Dati.CasNumero = 2
        ' The name shows the combination name and description, then the case and the second index
        ' from z_pali_Nmax_s, both shifted to 1-based. Stored values 2 and 0 display as (3-1).
        pp.Dati.CasNome(0) = PL2_cascar_nome(ncmax) & "[" & PL2_cascar_desc(ncmax) & "(" & (PL9_ver(ipm).z_pali_Nmax_c(ipalP) + 1).ToString & "-" & (PL9_ver(ipm).z_pali_Nmax_s(ipalP) + 1).ToString & ")]"
        pp.Dati.CasTipoVerifica(0) = ProGeo.ModPortaPal.ModTipoVerifica.Debole
        Dim sisma As Boolean = False
        If PL2_sism(ncmax) Then sisma = True
        ' Under approach 1, SLU cases get combination 1 and SLU_GEO cases get combination 2; any
        ' other case type sets no factors. Approach 2 uses a single set for every case type.
        Select Case PL5_NTC_appro
            Case ApprocciNTC.approccio1
                If PL2_cascar_tipo(ncmax) = tipo_cas.SLU Then
                    pp.Dati.CasImpostaNTC08Approccio1Comb1(0, sisma)

                ElseIf PL2_cascar_tipo(ncmax) = tipo_cas.SLU_GEO Then
                    pp.Dati.CasImpostaNTC08Approccio1Comb2(0, sisma)
                End If
            Case ApprocciNTC.approccio2
                pp.Dati.CasImpostaNTC08Approccio2(0, sisma)
        End Select
        pp.Dati.CasSolNumero(0) = 1
        ' One force per case, with its sign reversed from the PL9_ver value; self weight is added
        ' on top.
        pp.Dati.CasSolNor(0, 0) = -PL9_ver(ipm).z_pali_Nmax(ipalP)
        pp.Dati.CasAggiungiPesoProprio(0) = True

        ' The same setup is repeated in slot 1 for the minimum-force case.
        pp.Dati.CasNome(1) = PL2_cascar_nome(ncmin) & "[" & PL2_cascar_desc(ncmin) & "(" & (PL9_ver(ipm).z_pali_Nmin_c(ipalP) + 1).ToString & "-" & (PL9_ver(ipm).z_pali_Nmin_s(ipalP) + 1).ToString & ")]"
        pp.Dati.CasTipoVerifica(1) = ProGeo.ModPortaPal.ModTipoVerifica.Debole
        Dim sisma_T As Boolean = False
        If PL2_sism(ncmin) Then sisma_T = True
        Select Case PL5_NTC_appro
            Case ApprocciNTC.approccio1
                If PL2_cascar_tipo(ncmin) = tipo_cas.SLU Then
                    pp.Dati.CasImpostaNTC08Approccio1Comb1(1, sisma_T)

                ElseIf PL2_cascar_tipo(ncmin) = tipo_cas.SLU_GEO Then
                    pp.Dati.CasImpostaNTC08Approccio1Comb2(1, sisma_T)
                End If
            Case ApprocciNTC.approccio2
                pp.Dati.CasImpostaNTC08Approccio2(1, sisma_T)
        End Select

        pp.Dati.CasSolNumero(1) = 1
        pp.Dati.CasSolNor(1, 0) = -PL9_ver(ipm).z_pali_Nmin(ipalP)
        pp.Dati.CasAggiungiPesoProprio(1) = True


        ' An SPT series is loaded only when the stratigraphy links to a test (-1 means no test)
        ' and that test is of SPT type; otherwise the SPT count is 0. IndiceProvaDaInd turns the
        ' stored link into an index of the test arrays.
        If PL3_str_puntpr(is_) <> -1 Then
            If PL3_str_tipopr(is_) = tipo_prova.SPT Then
                pp.Dati.SptAggiungi()
                pp.Dati.SptNumero = 1
                pp.Dati.sptNumeroDati(0) = PL3_spt_numSpt(IndiceProvaDaInd(PL3_str_puntpr(is_)))
                For ic = 0 To pp.Dati.sptNumeroDati(0) - 1
                    pp.Dati.sptZ(0, ic) = PL3_spt_quota(IndiceProvaDaInd(PL3_str_puntpr(is_)), ic)
                    ' CInt rounds each blow count to the nearest integer, with halves going to the
                    ' even value.
                    pp.Dati.sptN(0, ic) = CInt(PL3_spt_Nspt(IndiceProvaDaInd(PL3_str_puntpr(is_)), ic))
                Next

            Else
                pp.Dati.SptNumero = 0
            End If
        Else
            pp.Dati.SptNumero = 0

        End If


        'proponi
        pp.ProponiMetodiCalcolo(Util.Scala5Valori.MEDIA, True)

        pp.Dati.ControllaOgniDatoInserito = True
        Return True
    End Function

    ''' <summary>
    ''' Fills ipf for plinth ipm with a single load case: forces Nor, Tagx, Tagy, Momx and Momy from
    ''' combination icas. ises appears only in the case name. Returns True.
    ''' </summary>
    Public Function ImpostaIperFond(ByVal ipf As ProGeo.ModIperFond, ByVal ipm As Integer, ByVal Nor As Double, ByVal Tagx As Double, ByVal Tagy As Double, ByVal Momx As Double, ByVal Momy As Double, ByVal icas As Integer, ByVal ises As Integer, ByVal tc As tipo_cas) As Boolean
        Dim B As Double, L As Double
        Dim iti As Integer
        Dim tpl As tipo_plinto
        Dim sisma As Boolean
        Dim categoriaTopografica As NorNTC14gen08.CategoriaTopografica
        Dim sottosuolo As NorNTC14gen08.CategoriaSottosuolo
        Dim i As Integer
        Dim bs As Double, ls As Double, PuTeor As Double, Ls_calc, bs_calc As Double
        Dim ip, io As Integer

        ipf.Dati.ControllaOgniDatoInserito = False

        tpl = PL1_tipo_plinto(ipm)
        iti = PL1_puntat_plinto(ipm)


        ' InfoGeomPlinto fills, by reference, the values used below: PuTeor as the footing height,
        ' bs_calc and ls_calc as the sides, bs as the underlay height, ls as the underlay
        ' overhang, and B and L as the load-point offsets.
        InfoGeomPlinto(ipm, B, L, bs_calc, ls_calc, bs, ls, PuTeor, QuotaTipoSoll.a_sopra, 0)

        ipf.Dati.FonAltezza = PuTeor
        ipf.Dati.FonCentro = New G3dPunto(0, 0, PL1_z_plinto(ipm))
        ipf.Dati.FonForma = G2d.Forma.Rettangolo
        ipf.Dati.FonPesoDiVolumeFondazione = 0.0025
        ipf.Dati.FonPesoDiVolumeSottofondo = 0.0025
        ipf.Dati.FonRetLatoX = bs_calc
        ipf.Dati.FonRetLatoY = ls_calc
        ipf.Dati.FonSottofondoAltezza = bs
        ' When an underlay exists, its overhang is at least 0.001; without one, ls is passed
        ' unchanged.
        If (bs > 0) Then
            ipf.Dati.FonSottofondoFuoriuscita = Math.Max(ls, 0.001)
        Else
            ipf.Dati.FonSottofondoFuoriuscita = ls
        End If


        ' The setting is inverted because the library field states whether the lateral soil load
        ' is ignored.
        ipf.Dati.McCapPorTrascuraCaricoLaterale = Not (PL11_ConsideraTerLatCport)
        ipf.Dati.McResScoBaseDeltaSuFi = PL11_Scorr_coeFi
        ipf.Dati.McResScoBaseAderenzaSuCoe = PL11_Scorr_coeCoe
        ' The same cohesion coefficient serves both adhesion terms, on c and on su.
        ipf.Dati.McResScoBaseAderenzaSuSu = PL11_Scorr_coeCoe


        ' Moves the load point by -B and -L horizontally and down by the footing height plus the
        ' underlay height, measured from FonCentro.
        ipf.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(-B, -L, -ipf.Dati.FonAltezza - ipf.Dati.FonSottofondoAltezza)

        'stratigrafia
        i = PL1_puntat_stra(ipm)
        ipf.Dati.StrSvuota()
        For ip = 0 To PL3_str_num(i) - 1
            ipf.Dati.StrAggiungi()
            ipf.Dati.StrZ0(ip) = PL3_str_quota(ip, i)
            If ip < PL3_str_num(i) - 1 Then
                ipf.Dati.StrZ1(ip) = PL3_str_quota(ip + 1, i)
            Else
                ' The last layer ends 10 times the larger footing side below its top. Sides of 200
                ' and 300 put its bottom 3000 below the top.
                ipf.Dati.StrZ1(ip) = PL3_str_quota(PL3_str_num(i) - 1, i) - 10 * Math.Max(ipf.Dati.FonRetLatoX, ipf.Dati.FonRetLatoY)
            End If
            ipf.Dati.StrNome(ip) = PL3_str_nome(ip, i)

            io = PL3_str_punter(ip, i)
            Select Case PL3_tr_tipo(io)
                Case tipo_terreno.coesivo
                    ipf.Dati.StrTipo(ip) = Geo.TipoTerreno.Coesivo
                    ipf.Dati.StrClasseTerreno(ip) = GeoClasseTerreno.ClasseArgillaMedia
                    ipf.Dati.StrRQD(ip) = 0
                Case tipo_terreno.non_coesivo
                    ipf.Dati.StrTipo(ip) = Geo.TipoTerreno.Terreno
                    ipf.Dati.StrClasseTerreno(ip) = GeoClasseTerreno.ClasseSabbiaMedia
                    ipf.Dati.StrRQD(ip) = 0
                Case tipo_terreno.roccia
                    ipf.Dati.StrTipo(ip) = Geo.TipoTerreno.Roccia
                    ipf.Dati.StrClasseRoccia(ip) = GeoClasseRoccia.ClasseRocciaMediaResistenza
                    ' RQD is stored as a percentage and passed as a fraction, so 75 becomes 0.75;
                    ' soils get 0.
                    ipf.Dati.StrRQD(ip) = PL3_tr_rqd(io) / 100.0
            End Select
            ipf.Dati.StrGd(ip) = PL3_tr_pesoVol(io)
            ipf.Dati.StrGt(ip) = PL3_tr_pesoVolSat(io)
            ipf.Dati.StrCoe(ip) = PL3_tr_coes(io)
            ipf.Dati.StrFi(ip) = PL3_tr_angAttr(io)
            ipf.Dati.StrSu(ip) = PL3_tr_resTaglio(io)
        Next
        'falde
        ipf.Dati.FalNumero = 1
        ipf.Dati.FalAttiva(0) = PL3_str_Falda(i)
        ipf.Dati.FalZ0(0) = PL3_str_quotaFalda(i)
        ' The water table ends at the higher of two levels: the last layer's bottom, or 10 below
        ' the table.
        ipf.Dati.FalZ1(0) = Math.Min(ipf.Dati.StrZ1(PL3_str_num(i) - 1), PL3_str_quotaFalda(i) - 10)

        ipf.Dati.CasNumero = 1
        sisma = False
        If PL2_sism(icas) Then sisma = True
        ' DM88 factors take precedence over NTC when PL5_DM_ok is set, and that call does not use
        ' the seismic flag.
        If PL5_DM_ok Then
            ipf.Dati.CasImpostaDM88(0, False)
        Else
            Select Case PL5_NTC_appro
                Case ApprocciNTC.approccio1
                    If PL2_cascar_tipo(icas) = tipo_cas.SLU Then
                        ipf.Dati.CasImpostaNTC08Approccio1Comb1(0, sisma, False)
                    ElseIf PL2_cascar_tipo(icas) = tipo_cas.SLU_GEO Then
                        ipf.Dati.CasImpostaNTC08Approccio1Comb2(0, sisma, False)
                    End If
                Case ApprocciNTC.approccio2
                    ipf.Dati.CasImpostaNTC08Approccio2(0, sisma, False)
            End Select
        End If
        ' Prepends the combination text to the name the CasImposta call just set, so this line
        ' must stay after those calls.
        ipf.Dati.CasNome(0) = PL2_cascar_nome(icas) & "[" & PL2_cascar_desc(icas) & "(" & (icas + 1).ToString & "-" & (ises + 1).ToString & ")] " & ipf.Dati.CasNome(0)
        ' Self weight of the footing and the underlay is not added to this case.
        ipf.Dati.CasAggiungiPesoProprioFondazione(0) = False
        ipf.Dati.CasAggiungiPesoProprioSottofondo(0) = False

        Select Case PL11_Sisma_NTC_Ctop
            Case Sisma_NTC_Ctop.non_def
                categoriaTopografica = NorNTC14gen08.CategoriaTopografica.Non_definita
            Case Sisma_NTC_Ctop.tipo_1
                categoriaTopografica = NorNTC14gen08.CategoriaTopografica.T1
            Case Sisma_NTC_Ctop.tipo_2
                categoriaTopografica = NorNTC14gen08.CategoriaTopografica.T2
            Case Sisma_NTC_Ctop.tipo_3
                categoriaTopografica = NorNTC14gen08.CategoriaTopografica.T3
            Case Sisma_NTC_Ctop.tipo_4
                categoriaTopografica = NorNTC14gen08.CategoriaTopografica.T4
        End Select
        Select Case PL11_Sisma_NTC_Ttipo
            Case Sisma_NTC_tipo.non_def
                sottosuolo = NorNTC14gen08.CategoriaSottosuolo.Non_definita
            Case Sisma_NTC_tipo.tipo_A
                sottosuolo = NorNTC14gen08.CategoriaSottosuolo.A
            Case Sisma_NTC_tipo.tipo_B
                sottosuolo = NorNTC14gen08.CategoriaSottosuolo.B
            Case Sisma_NTC_tipo.tipo_C
                sottosuolo = NorNTC14gen08.CategoriaSottosuolo.C
            Case Sisma_NTC_tipo.tipo_D
                sottosuolo = NorNTC14gen08.CategoriaSottosuolo.D
        End Select
        If PL2_sism(icas) Then
            ipf.Dati.CasSismaAttivo(0) = True
            ' The load direction comes from the description text: SISMAX weights x by 1 and y by
            ' 0.3, SISMAY does the reverse, and any other text weights both by 1. Ag is divided by
            ' 100 before it is passed.
            If PL2_cascar_desc(icas).Contains("SISMAX") Then
                ipf.Dati.CasImpostaNTC08SismaKh(0, categoriaTopografica, sottosuolo, PL11_Sisma_NTC_Fo, PL11_Sisma_NTC_Ag / 100, 1, 0.3)
            ElseIf PL2_cascar_desc(icas).Contains("SISMAY") Then
                ipf.Dati.CasImpostaNTC08SismaKh(0, categoriaTopografica, sottosuolo, PL11_Sisma_NTC_Fo, PL11_Sisma_NTC_Ag / 100, 0.3, 1)
            Else
                ipf.Dati.CasImpostaNTC08SismaKh(0, categoriaTopografica, sottosuolo, PL11_Sisma_NTC_Fo, PL11_Sisma_NTC_Ag / 100, 1, 1)
            End If
        End If

        ipf.Dati.CasSolNumero(0) = 1
        ' The vertical force is stored with its sign reversed; shears and moments are passed as
        ' given.
        ipf.Dati.CasSolNorZ(0, 0) = -Nor
        ipf.Dati.CasSolNorX(0, 0) = Tagx
        ipf.Dati.CasSolNorY(0, 0) = Tagy
        ipf.Dati.CasSolMomX(0, 0) = Momx
        ipf.Dati.CasSolMomY(0, 0) = Momy

        ipf.Dati.CasTipoVerificaGeo(0) = Geo.Comportamento.Drenato

        capor_VerCoe(ipm) = False
        ' VerCoe is checked at the underlay bottom (centre z minus bs), over a width equal to the
        ' smaller side widened by the overhang on both sides. Sides 200 and 300 with ls = 10 give
        ' 220. A cohesive hit adds an undrained check and records it in capor_VerCoe.
        If VerCoe(ipm, ipf.Dati.FonCentro.z - bs, Math.Min(bs_calc + ls * 2, ls_calc + ls * 2)) Then
            ipf.Dati.CasTipoVerificaGeo(0) = Geo.Comportamento.DrenatoNonDrenato
            capor_VerCoe(ipm) = True
        End If
        ' A forced choice overrides VerCoe. If both flags are set, NonDrenato wins because it is
        ' written last; if neither is set, the earlier value stays.
        If PL11_CapPort_verForzate Then
            If PL11_CapPort_verDren Then
                ipf.Dati.CasTipoVerificaGeo(0) = Geo.Comportamento.Drenato
            End If
            If PL11_CapPort_verNonDren Then
                ipf.Dati.CasTipoVerificaGeo(0) = Geo.Comportamento.NonDrenato
            End If
        End If


        ipf.Dati.ControllaOgniDatoInserito = True
        Return True
    End Function

    ''' <summary>
    ''' Returns True when the plinth's stratigraphy has a cohesive layer at quota q_pl or with its
    ''' top within larg below it. Layer top quotas are expected to decrease with the index.
    ''' </summary>
    Public Function VerCoe(ByVal ipm As Integer, ByVal q_pl As Double, ByVal larg As Double) As Boolean
        Dim ip As Integer
        Dim is_ As Integer
        Dim ic As Integer
        Dim io As Integer
        Dim iup As Integer
        Dim ilp As Integer

        is_ = PL1_puntat_stra(ipm)

        ' With a single layer, its soil type alone decides, whatever q_pl is.
        If PL3_str_num(is_) = 1 Then
            ic = PL3_str_punter(0, is_)
            If PL3_tr_tipo(ic) = tipo_terreno.coesivo Then
                Return (True)
            End If
        Else
            For ip = 0 To PL3_str_num(is_) - 2
                ' When q_pl lies below the top of layer ip+1, this pair is skipped.
                If q_pl < PL3_str_quota(ip + 1, is_) Then
                    Continue For
                ElseIf PL3_str_quota(ip, is_) > q_pl And q_pl > PL3_str_quota(ip + 1, is_) Then
                    iup = PL3_str_punter(ip, is_)
                    If PL3_tr_tipo(iup) = tipo_terreno.coesivo Then
                        Return (True)
                    End If
                    If q_pl - PL3_str_quota(ip + 1, is_) < larg Then
                        ilp = PL3_str_punter(ip + 1, is_)
                        If PL3_tr_tipo(ilp) = tipo_terreno.coesivo Then
                            Return (True)
                        End If
                    End If
                ElseIf q_pl - PL3_str_quota(ip + 1, is_) < larg Then
                    io = PL3_str_punter(ip + 1, is_)
                    If PL3_tr_tipo(io) = tipo_terreno.coesivo Then
                        Return (True)
                    End If
                End If
            Next
            ic = PL3_str_punter(PL3_str_num(is_) - 1, is_)
            ' The last layer counts only when q_pl lies below its top.
            If q_pl < PL3_str_quota(PL3_str_num(is_) - 1, is_) And PL3_tr_tipo(ic) = tipo_terreno.coesivo Then
                Return (True)
            End If
        End If
        Return (False)
    End Function

    ''' <summary>
    ''' Computes, with its own formulas, the applied pressure qapp and the factored drained and
    ''' undrained limits qlim_d and qlim_nd. Returns True.
    ''' </summary>
    Public Function ImpostaSuperfond(ByVal sf As ProGeo.ModSuperFond, ByVal ipm As Integer, ByVal Nor As Double, ByVal Tagx As Double, ByVal Tagy As Double, ByVal Momx As Double, ByVal Momy As Double, ByVal bx As Double, ByVal hy As Double, ByRef qapp As Double, ByRef qlim_d As Double, ByRef qlim_nd As Double, tc As tipo_cas) As Boolean
        Dim larg, lung, kp As Double
        Dim fi, coe, d, Nq, Nc, Nato As Double
        Dim gd, gt As Double

        qlim_d = Double.PositiveInfinity
        qlim_nd = Double.PositiveInfinity

        ' The shorter side becomes larg, and the shear along that side becomes kp. With bx = 150
        ' and hy = 300, larg is 150 and kp is Tagx; equal sides take hy and Tagy.
        If bx < hy Then
            larg = bx
            lung = hy
            kp = Tagx
        Else
            larg = hy
            lung = bx
            kp = Tagy
        End If

        ' The applied pressure is Nor over the full rectangle: 900 on 150 by 300 gives 0.02.
        qapp = Nor / (larg * lung)
        Dim qlim, su, Sqd, Sqnd, Sg, Sc, Dc, Dqnd, scalaDegs, Dqd, Dg, Ncnd As Double
        Dim llCord As Double
        Dim ibq, ibDren, ibg As Double
        Dim i As Integer

        su = PL9_ver(ipm).pm_su
        fi = PL9_ver(ipm).pm_fi
        coe = PL9_ver(ipm).pm_coe
        gd = PL9_ver(ipm).pm_gd
        gt = PL9_ver(ipm).pm_gt
        ' Embedment depth is used only when lateral soil is considered; otherwise d = 0 removes
        ' the overburden terms.
        If PL11_ConsideraTerLatCport Then
            d = PL9_ver(ipm).pm_d
        Else
            d = 0
        End If

        'fattori di sicurezza
        If PL5_DM_ok Then

        ElseIf PL5_EC_ok Then
            fi = Math.Atan(Math.Tan(fi * Math.PI / 180) / PL5_gammafi) * 180 / Math.PI
            su = su / PL5_gammaCu
            coe = coe / PL5_gammac
        ElseIf PL5_NTC_ok Then
            ' Under NTC approach 1, SLU cases use the M1 factors and SLU_GEO cases use M2; other
            ' case types stay unfactored. Approach 2 always uses M1.
            If PL5_NTC_appro = ApprocciNTC.approccio1 Then
                If tc = tipo_cas.SLU Then
                    fi = Math.Atan(Math.Tan(fi * Math.PI / 180) / PL5_NTC_M1_phi) * 180 / Math.PI
                    su = su / PL5_NTC_M1_su
                    coe = coe / PL5_NTC_M1_c
                ElseIf tc = tipo_cas.SLU_GEO Then
                    fi = Math.Atan(Math.Tan(fi * Math.PI / 180) / PL5_NTC_M2_phi) * 180 / Math.PI
                    su = su / PL5_NTC_M2_su
                    coe = coe / PL5_NTC_M2_c
                End If
            ElseIf PL5_NTC_appro = ApprocciNTC.approccio2 Then
                fi = Math.Atan(Math.Tan(fi * Math.PI / 180) / PL5_NTC_M1_phi) * 180 / Math.PI
                su = su / PL5_NTC_M1_su
                coe = coe / PL5_NTC_M1_c
            End If

        End If

        Dim Pw As Boolean
        Dim inclBase, PresenzaFalda, gdd, gg As Double

        Pw = PL3_str_Falda(PL1_puntat_stra(ipm))
        PresenzaFalda = PL3_str_quotaFalda(PL1_puntat_stra(ipm))
        inclBase = PL1_z_plinto(ipm)

        If Pw Then
            ' If the water table is above the depth 0.5·larg·tan(45° + fi/2) below the base, the
            ' base term uses gt - 0.000981. With larg = 200 and fi = 30°, that depth is 173.2.
            If PresenzaFalda > inclBase - 0.5 * larg * Math.Tan(Math.PI / 4 + 1 / 2 * (fi * Math.PI / 180)) Then
                gdd = gt - 0.000981
            Else
                gdd = gd
            End If
            ' The overburden uses gdd only when the water table is above the base; otherwise it
            ' uses gd.
            If PresenzaFalda > inclBase Then
                gg = gdd * d
            Else
                gg = gd * d
            End If
        Else
            gdd = gd
            gg = gdd * d
        End If

        ' The initial infinity is overwritten with 0, so a skipped branch returns 0.
        qlim_d = 0
        ' The drained limit is computed only for fi in (0, 90]. The width term uses Nq from
        ' NgVesic, and the overburden term uses Nato from NqPrandtl.
        If fi > 0 And fi <= 90 Then
            Nq = Geo.NgVesic(fi)
            Nc = Geo.NcReissner(fi)
            Nato = Geo.NqPrandtl(fi)
            Geo.SMeyerhof(fi, larg, lung, Sqd, Sc, Sg)
            Geo.DBrinchHansen(fi, larg, d, Nc, Dqd, Dc, 1)
            Geo.IbVesic(fi, coe, larg, lung, Nor, kp, Nc, ibq, ibDren, ibg)
            qlim_d = 0.5 * gdd * larg * Nq * Sg * ibg + coe * Nc * Sc * Dc * ibDren + gg * Nato * Sqd * Dqd * ibq
            ' The result is divided by the resistance factor: gammaRv for EC, and R1, R2 or R3 for
            ' NTC according to the approach and case type. DM applies no factor.
            If PL5_EC_ok Then
                qlim_d = qlim_d / PL5_gammaRv
            ElseIf PL5_NTC_ok Then
                If PL5_NTC_appro = ApprocciNTC.approccio1 Then
                    If tc = tipo_cas.SLU Then
                        qlim_d = qlim_d / PL5_NTC_R1_v
                    ElseIf tc = tipo_cas.SLU_GEO Then
                        qlim_d = qlim_d / PL5_NTC_R2_v
                    End If
                ElseIf PL5_NTC_appro = ApprocciNTC.approccio2 Then
                    qlim_d = qlim_d / PL5_NTC_R3_v
                End If

            End If
        End If

        qlim_nd = 0

        ' The undrained limit is computed only when su > 0, and its overburden always uses gt.
        If su > 0 Then
            gg = gt * d
            Ncnd = Geo.NcNonDren()
            Sqnd = Geo.ScNonDren(larg, lung)
            Dqnd = Geo.DcNonDren(larg, d)
            Dim ibcu As Double
            ibcu = Geo.IbNonDren(su, larg, lung, kp, Ncnd)
            ' The undrained limit is su·Nc·s·d·i plus the overburden, and it is then divided by
            ' the same resistance factors as the drained limit.
            qlim_nd = su * Ncnd * Sqnd * Dqnd * ibcu + gg
            If PL5_EC_ok Then
                qlim_nd = qlim_nd / PL5_gammaRv
            ElseIf PL5_NTC_ok Then
                If PL5_NTC_appro = ApprocciNTC.approccio1 Then
                    If tc = tipo_cas.SLU Then
                        qlim_nd = qlim_nd / PL5_NTC_R1_v
                    ElseIf tc = tipo_cas.SLU_GEO Then
                        qlim_nd = qlim_nd / PL5_NTC_R2_v
                    End If
                ElseIf PL5_NTC_appro = ApprocciNTC.approccio2 Then
                    qlim_nd = qlim_nd / PL5_NTC_R3_v
                End If

            End If
        End If

        Return (True)
    End Function

End Module
