' Fills a granular-soil settlement model from the program's shared footing, stratigraphy,
' load-case and in-situ test arrays, and computes envelope forces for a pair of footings.
' ImpostaCedogran reads one footing's plan size, the soil layers it points to, one load case's
' axial force and an SPT or CPT test, and writes them into cg.Dati. It then picks the Burland
' method for SPT or Schmertmann for CPT. ControllaTraviSisma checks that each footing is reached
' by a beam, while the three Calcola routines scan every load case and sub-case and return a
' maximum through their ByRef argument. A generated resource module supplies a ResourceManager
' that is created on first use.
Option Explicit On
Option Infer Off


Imports System.Globalization.CultureInfo
Imports System.Globalization
Imports MideVan
Imports p_cdm1
Imports MideVan.ProGeo
Imports MideVan.Geo
Imports MideVan.Norme
Imports CalreNo.Module1_plt

Partial Module VerificheStrGeo
    Public Function ImpostaCedogran(ByVal cg As ModCedoGran,
                                    ByVal ipm As Integer,
                                    ByVal icas As Integer,
                                    ByVal Nor As Double,
                                    ByVal tp As tipo_prova,
                                    ByVal ip As Integer,
                                    ByRef bas As Double, ByRef lun As Double) As Boolean
        ' With no test, or with a test index outside the CPT or SPT count, the function leaves
        ' without setting its result, so it returns False and cg is left as it was.
        If tp = tipo_prova.Nessuno Then Exit Function
        If tp = tipo_prova.CPT And (ip < 0 Or ip >= PL3_cpt_numProve) Then Exit Function
        If tp = tipo_prova.SPT And (ip < 0 Or ip >= PL3_spt_numProve) Then Exit Function

        Dim h As Double
        ' Base and length come from the footing geometry, widened on both sides by the
        ' lean-concrete layer. Example: a 2.0 by 3.0 rectangular footing with lean concrete 0.1
        ' thick and 0.15 wide gives bas 2.2 and lun 3.2.
        Select Case PL1_tipo_plinto(ipm)
            Case tipo_plinto.quadrato
                bas = PL1_pl_quad_A(PL1_puntat_plinto(ipm))
                lun = PL1_pl_quad_A(PL1_puntat_plinto(ipm))    'PER TRAVE DI FONAZ SI ASSUME BASE = LUNGHEZZA
                h = PL1_pl_quad_H(PL1_puntat_plinto(ipm))
                If PL1_pl_quad_magr(PL1_puntat_plinto(ipm)) Then
                    bas += 2 * Math.Min(PL1_pl_quad_magr_spess(PL1_puntat_plinto(ipm)), PL1_pl_quad_magr_largh(PL1_puntat_plinto(ipm)))
                    lun += 2 * Math.Min(PL1_pl_quad_magr_spess(PL1_puntat_plinto(ipm)), PL1_pl_quad_magr_largh(PL1_puntat_plinto(ipm)))
                Else
                    ' Without the flag, the other width value is added on each side instead of the
                    ' thickness/width minimum.
                    bas += 2 * PL1_pl_quad_magrS_largh(PL1_puntat_plinto(ipm))
                    lun += 2 * PL1_pl_quad_magrS_largh(PL1_puntat_plinto(ipm))
                End If
            Case tipo_plinto.rettangolare
                ' Base is always the shorter side and length the longer, whatever order A and B
                ' hold them in.
                bas = Math.Min(PL1_pl_rett_A(PL1_puntat_plinto(ipm)), PL1_pl_rett_B(PL1_puntat_plinto(ipm)))
                lun = Math.Max(PL1_pl_rett_A(PL1_puntat_plinto(ipm)), PL1_pl_rett_B(PL1_puntat_plinto(ipm)))
                h = PL1_pl_rett_H(PL1_puntat_plinto(ipm))
                If PL1_pl_rett_magr(PL1_puntat_plinto(ipm)) Then
                    bas += 2 * Math.Min(PL1_pl_rett_magr_spess(PL1_puntat_plinto(ipm)), PL1_pl_rett_magr_largh(PL1_puntat_plinto(ipm)))
                    lun += 2 * Math.Min(PL1_pl_rett_magr_spess(PL1_puntat_plinto(ipm)), PL1_pl_rett_magr_largh(PL1_puntat_plinto(ipm)))
                Else
                    bas += 2 * PL1_pl_rett_magrS_largh(PL1_puntat_plinto(ipm))
                    lun += 2 * PL1_pl_rett_magrS_largh(PL1_puntat_plinto(ipm))
                End If
            Case Else
                ' Other footing types use a square of the same effective area, so an area of 4.0
                ' gives 2.0 by 2.0.
                bas = Math.Sqrt(PL9_ver(ipm).pm_Aeff)
                lun = Math.Sqrt(PL9_ver(ipm).pm_Aeff)
        End Select

        ' Per-value checking stays off while the fields below are filled and is switched back on
        ' just before returning True.
        cg.Dati.ControllaOgniDatoInserito = False
        cg.Dati.FonX0 = 0
        ' The footing is placed at X 0, with its level taken from this footing's verification
        ' record.
        cg.Dati.FonZ0 = PL9_ver(ipm).pm_qpp
        cg.Dati.FonRetBase = bas
        cg.Dati.FonRetLunghezza = lun

        Dim k As Integer = PL1_puntat_stra(ipm)

        ' The layer list is emptied first, so layer j here always matches stratigraphy layer j of
        ' set k.
        cg.Dati.StrSvuota()
        For j As Integer = 0 To PL3_str_num(k) - 1
            cg.Dati.StrAggiungi()
            cg.Dati.StrZ0(j) = PL3_str_quota(j, k)
            ' Each layer ends where the next one begins. The last layer is extended downward by
            ' ten times the larger plan dimension: a top at -4.0 with bas 2.2 and lun 3.2 gives a
            ' bottom at -36.0.
            If j < PL3_str_num(k) - 1 Then
                cg.Dati.StrZ1(j) = PL3_str_quota(j + 1, k)
            Else
                cg.Dati.StrZ1(j) = PL3_str_quota(PL3_str_num(k) - 1, k) - 10 * Math.Max(cg.Dati.FonRetBase, cg.Dati.FonRetLunghezza)
            End If
            cg.Dati.StrNome(j) = PL3_str_nome(j, k)
            Dim i As Integer = PL3_str_punter(j, k)
            ' Soil types other than the three listed get no type or class set here.
            Select Case PL3_tr_tipo(i)
                Case tipo_terreno.coesivo
                    cg.Dati.StrTipo(j) = MideVan.Geo.TipoTerreno.Coesivo
                    cg.Dati.StrClasseTerreno(j) = MideVan.GeoClasseTerreno.ClasseArgillaMedia
                Case tipo_terreno.non_coesivo
                    cg.Dati.StrTipo(j) = MideVan.Geo.TipoTerreno.Coesivo
                    cg.Dati.StrClasseTerreno(j) = MideVan.GeoClasseTerreno.ClasseSabbiaMedia
                Case tipo_terreno.roccia
                    cg.Dati.StrTipo(j) = MideVan.Geo.TipoTerreno.Roccia
                    cg.Dati.StrClasseRoccia(j) = MideVan.GeoClasseRoccia.ClasseRocciaMediaResistenza
            End Select
            cg.Dati.StrGd(j) = PL3_tr_pesoVol(i)
            cg.Dati.StrGt(j) = PL3_tr_pesoVolSat(i)
            ' Every layer is given an OCR of 1 whatever the soil.
            cg.Dati.StrOCR(j) = 1
        Next
        cg.Dati.FalNumero = 1
        cg.Dati.FalAttiva(0) = PL3_str_Falda(k)
        cg.Dati.FalZ0(0) = PL3_str_quotaFalda(k)
        ' The single water table ends at the lower of the last layer's bottom and 10 below its own
        ' level. This needs at least one layer, because it reads index PL3_str_num(k) - 1.
        cg.Dati.FalZ1(0) = Math.Min(cg.Dati.StrZ1(PL3_str_num(k) - 1), PL3_str_quotaFalda(k) - 10)

        cg.Dati.SolNumero = 1
        ' Unnamed cases get a 1-based label, so icas 0 becomes "Caso 1".
        If String.IsNullOrEmpty(PL2_cascar_nome(icas)) Then
            cg.Dati.SolNome(0) = $"Caso {icas + 1}"
        Else
            cg.Dati.SolNome(0) = PL2_cascar_nome(icas)
        End If
        ' Only the magnitude of the axial force is used, so -850 and 850 load the model alike.
        cg.Dati.SolN(0) = Math.Abs(Nor)

        cg.Dati.InterpolaDatiProve = SptInterpola
        ' Each test type selects a single settlement method and copies its test data. The same
        ' ced_tclt value of this footing feeds the time setting of both methods.
        Select Case tp
            Case tipo_prova.SPT
                CopiaProvaSPT(cg, ip)
                cg.Dati.UsaMetodoSolo(ModCedoGran.ModMetodo.metBurland)
                cg.Dati.MetBurApplicaFh = False
                cg.Dati.MetBurApplicaFhHcomp = 0
                cg.Dati.MetBurApplicaFs = True
                cg.Dati.MetBurApplicaFt = True
                cg.Dati.MetBurApplicaFtAnni = PL9_ver(ipm).ced_tclt
                cg.Dati.MetBurCarichiCiclici = False
            Case tipo_prova.CPT
                cg.Dati.UsaMetodoSolo(ModCedoGran.ModMetodo.metSchmert)
                CopiaProvaCPT(cg, ip)
                cg.Dati.MetSchApplicaC2 = True
                cg.Dati.MetSchApplicaC2Anni = PL9_ver(ipm).ced_tclt
                cg.Dati.MetSchPasso = 10
                cg.Dati.MetSchRiduzioneOC = 2
        End Select
        cg.Dati.ControllaOgniDatoInserito = True


        Return True
    End Function

    ''' <summary>
    ''' Every footing that exists needs at least one active beam at either end. The first footing
    ''' with none returns False, and with no footings the result is True.
    ''' </summary>
    Public Function ControllaTraviSisma() As Boolean
        Dim ip, it, nt As Integer
        For ip = 0 To PL1_n_plinti - 1
            ' Footings of type nessuno are skipped, so empty slots never cause a False result.
            If PL1_tipo_plinto(ip) <> tipo_plinto.nessuno Then
                nt = 0
                For it = 0 To PL1_n_travi - 1
                    ' A beam counts only if its type is set and either end index equals this
                    ' footing.
                    If PL1_tipo_trave(it) <> tipo_trave.nessuno AndAlso (PL1_p0_trave(it) = ip Or PL1_p1_trave(it) = ip) Then
                        nt += 1
                    End If
                Next
                If nt = 0 Then Return False
            End If
        Next
        Return True
    End Function

    Public Sub CalcolaMaxNorm_DM(ByVal ipm0 As Integer, ByVal ipm1 As Integer, ByRef Norm As Double)
        Dim ic, iq As Integer
        ' N0 and N1 start at zero, so the result is never negative; a footing whose forces are all
        ' negative contributes 0.
        Dim N0, N1 As Double
        For ic = 0 To PL2_cascar_num - 1
            ' A case counts only when its type matches a check whose flag is on; other cases are
            ' ignored. Example: if footing ipm0 peaks at 120 and ipm1 at 150 over the counted
            ' sub-cases, Norm is 150.
            If PL4_DM_TA_ok And PL2_cascar_tipo(ic) = tipo_cas.Tens_Amm Then
                For iq = 0 To PL2_cascar_numQuint(ic) - 1
                    N0 = Math.Max(N0, PL2_cascar_N(ic, iq, ipm0))
                    N1 = Math.Max(N1, PL2_cascar_N(ic, iq, ipm1))
                Next
            ElseIf PL4_DM_SLU_ok And PL2_cascar_tipo(ic) = tipo_cas.SLU Then
                For iq = 0 To PL2_cascar_numQuint(ic) - 1
                    N0 = Math.Max(N0, PL2_cascar_N(ic, iq, ipm0))
                    N1 = Math.Max(N1, PL2_cascar_N(ic, iq, ipm1))
                Next
            End If
        Next
        ' Norm is always overwritten, so a call with no counted cases returns 0.
        Norm = Math.Max(N0, N1)
    End Sub

    Public Sub CalcolaMaxNorm_NTC(ByVal ipm0 As Integer, ByVal ipm1 As Integer, ByRef NormNTC As Double)
        Dim ag, amax, Fo As Double
        Dim ic, iq As Integer
        Dim Nmax, N0, N1, Ss, St As Double
        For ic = 0 To PL2_cascar_num - 1
            ' Only SLU cases flagged as seismic feed this envelope.
            If PL2_cascar_tipo(ic) = tipo_cas.SLU AndAlso PL2_sism(ic) Then
                For iq = 0 To PL2_cascar_numQuint(ic) - 1
                    N0 = Math.Max(N0, PL2_cascar_N(ic, iq, ipm0))
                    N1 = Math.Max(N1, PL2_cascar_N(ic, iq, ipm1))
                Next
            End If
        Next
        Nmax = Math.Max(N0, N1)
        ' Ag is divided by 100 and then amplified by the library's Ss and St coefficients.
        ' Example: Ag 25 with Ss 1.2 and St 1.0 gives amax 0.3.
        ag = PL11_Sisma_NTC_Ag / 100
        Fo = PL11_Sisma_NTC_Fo
        Ss = MideVan.NorNTC14gen08.CoefSsCap3p2pV(PL11_Sisma_NTC_Ttipo, Fo, ag)
        St = MideVan.NorNTC14gen08.CoefStCap3p2pVI(PL11_Sisma_NTC_Ctop)
        amax = ag * Ss * St
        ' The result is a share of Nmax scaled by amax over 9.81: 0.3 for tipo_B, 0.4 for tipo_C
        ' and 0.6 for tipo_D. Nmax 1000 and amax 0.3 on tipo_B give about 9.17. Any other type
        ' leaves NormNTC as it was passed in.
        If PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_B Then
            NormNTC = 0.3 * Nmax * amax / 9.81
        ElseIf PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_C Then
            NormNTC = 0.4 * Nmax * amax / 9.81
        ElseIf PL11_Sisma_NTC_Ttipo = Sisma_NTC_tipo.tipo_D Then
            NormNTC = 0.6 * Nmax * amax / 9.81
        End If
    End Sub

    Public Sub CalcolaMaxTag_EC(ByVal ipm0 As Integer, ByVal ipm1 As Integer, ByRef Tagmax As Double)
        Dim ic, iq As Integer
        Dim Tx, Tx0, Tx1, Ty, Ty0, Ty1 As Double
        For ic = 0 To PL2_cascar_num - 1
            ' All SLU cases count here, seismic or not, and both shear directions of both footings
            ' are scanned.
            If PL2_cascar_tipo(ic) = tipo_cas.SLU Then
                For iq = 0 To PL2_cascar_numQuint(ic) - 1
                    Tx0 = Math.Max(Tx0, PL2_cascar_Tx(ic, iq, ipm0))
                    Tx1 = Math.Max(Tx1, PL2_cascar_Tx(ic, iq, ipm1))
                    Ty0 = Math.Max(Ty0, PL2_cascar_Ty(ic, iq, ipm0))
                    Ty1 = Math.Max(Ty1, PL2_cascar_Ty(ic, iq, ipm1))
                Next
            End If
        Next
        Tx = Math.Max(Tx0, Tx1)
        Ty = Math.Max(Ty0, Ty1)
        ' The result is the largest of four maxima, each floored at 0 by its zero start. Example:
        ' Tx peaks of 40 and 55 with Ty peaks of 70 and 20 give 70.
        Tagmax = Math.Max(Tx, Ty)
    End Sub

End Module

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>
        ''' Set on the first read of ResourceManager and reused on later reads.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Stays Nothing until Culture is assigned.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The manager is built from the "CalreNo.Resources" base name in this assembly
                ' only when none is cached yet.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CalreNo.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace
