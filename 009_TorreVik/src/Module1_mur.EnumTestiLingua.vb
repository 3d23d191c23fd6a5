' Declares the option enumerations shared by this module, two small helpers that clamp a min/max
' pair and merge check outcomes, and a family of lin_txt_ overloads that turn values into Italian
' or English labels. Every lin_txt_ overload returns English only when lc equals "en" ignoring
' case; any other code, including Nothing, gives the Italian text. Where an English Select has no
' Case Else, a value it does not list falls through to the Italian Select, whose Case Else or
' final return gives String.Empty. The Cond_Amb overload also reads NOR_nor, so its labels depend
' on the selected standard as well as the language.
Imports MideVan.Geo

Namespace TorreVik
Partial Module Module1_mur

#Region "Enum"
    ''' <summary>
    ''' Members take implicit values from 0, so approccio1 is 0 in both ApprocciEC and ApprocciNTC.
    ''' A value converted from ApprocciEC.approccio3 (2) has no named member in ApprocciNTC.
    ''' </summary>
    Public Enum ApprocciEC
        approccio1
        approccio2
        approccio3
    End Enum

    Public Enum ApprocciNTC
        approccio1
        approccio2
    End Enum

    ''' <summary>
    ''' The text for these three levels comes from the Cond_Amb overload of lin_txt_. The exposure
    ''' classes it lists depend on NOR_nor, not on this enum.
    ''' </summary>
    Public Enum Cond_Amb
        ordinario
        aggressivo
        molto_aggressivo
    End Enum

    ''' <summary>
    ''' FormaContorno and FormaSezione have the same members in the same order, so an integer cast
    ''' between them keeps the member name. For example, Poligonale is 3 in both.
    ''' </summary>
    Public Enum FormaContorno
        Rettangolare
        T_Simmetrica
        T_Rovescia_Simmetrica
        Poligonale
        T_Doppia_Simmetrica
    End Enum

    ''' <summary>
    ''' lin_txt_ below takes this enum. A FormaContorno value cast to FormaSezione gets the same
    ''' label.
    ''' </summary>
    Public Enum FormaSezione
        Rettangolare
        T_Simmetrica
        T_Rovescia_Simmetrica
        Poligonale
        T_Doppia_Simmetrica
    End Enum

    ''' <summary>
    ''' InsGammaA, InsGammaM and InsGammaR use implicit values from 0, so the first member (A1, M1,
    ''' R1) is also the default of an uninitialised variable.
    ''' </summary>
    Public Enum InsGammaA
        A1
        A2
        EQU
    End Enum

    Public Enum InsGammaM
        M1
        M2
    End Enum

    Public Enum InsGammaR
        R1
        R2
        R3
        R4
    End Enum

    ''' <summary>
    ''' NTC is 0, so it is the default of an uninitialised variable. lin_txt_(Cond_Amb) handles
    ''' every value other than EC the same way as NTC.
    ''' </summary>
    Public Enum NormativaUsata
        NTC
        EC
    End Enum

    ''' <summary>
    ''' Nessuno is 0, the default state. CombinaTipoRisultati treats it as neutral, so a result that
    ''' starts as Nessuno takes whatever outcome is merged into it first.
    ''' </summary>
    Public Enum RisultatoVerificaMuro
        Nessuno
        Superata
        NonSuperata
    End Enum

    ''' <summary>
    ''' The first five members (cat_A to cat_E, values 0 to 4) line up by value with
    ''' Sisma_CoeTerrEC. cat_S1 (5) and cat_S2 (6) have no counterpart there.
    ''' </summary>
    Public Enum Sisma_CatSott
        cat_A
        cat_B
        cat_C
        cat_D
        cat_E
        cat_S1
        cat_S2
    End Enum

    Public Enum Sisma_CatTopo
        categoria_T1
        categoria_T2
        categoria_T3
        categoria_T4
    End Enum

    ''' <summary>
    ''' Values 0 to 4 match the members of the same name in Sisma_CatSott, which has two more
    ''' categories after these.
    ''' </summary>
    Public Enum Sisma_CoeTerrEC
        cat_A
        cat_B
        cat_C
        cat_D
        cat_E
    End Enum

    Public Enum Sisma_TipoSpettroEC
        tipo_1
        tipo_2
    End Enum

    Public Enum TipoMaterialeContorno
        CA
        ACC
        CAP
        Aria
    End Enum

    ''' <summary>
    ''' After Nessuno (0), the Fusto, Fond and AliCAP prefixes each cover five consecutive values in
    ''' the same order: PressoFlessione, Taglio, TensioneLimCls, TensioneLimAcciaio, Fessure. Fusto
    ''' runs 1 to 5, Fond 6 to 10 and AliCAP 11 to 15, so the offset within a block names the same
    ''' check kind. For example, FondTaglio is 7, which is FustoTaglio (2) plus 5. The Geo checks
    ''' run 16 to 21 and ArmaturaFissaggioTaglio ends the list at 29.
    ''' </summary>
    Public Enum TipoVerificaMuro
        Nessuno
        FustoPressoFlessione
        FustoTaglio
        FustoTensioneLimCls
        FustoTensioneLimAcciaio
        FustoFessure
        FondPressoFlessione
        FondTaglio
        FondTensioneLimCls
        FondTensioneLimAcciaio
        FondFessure
        AliCAPPressoFlessione
        AliCAPTaglio
        AliCAPTensioneLimCls
        AliCAPTensioneLimAcciaio
        AliCAPFessure
        GeoCapacitaPortanteDrenata
        GeoCapacitaPortanteNonDrenata
        GeoScorrimentoDrenato
        GeoScorrimentoNonDrenato
        GeoRibaltamento
        GeoStabilitaGlobale
        Dente
        TiranteAcciaio
        TiranteBulbo
        PaloResistenzaCompressione
        PaloResistenzaTrazione
        PaloResistenzaLaterale
        ArmaturaFissaggioTiro
        ArmaturaFissaggioTaglio
    End Enum

    Public Enum Tipo_Appl
        muro
        mens_m
        mens_v
        mens_f_m
        mens_f_v
        ctrf_m
        ctrf_v
        terreno
    End Enum

    Public Enum Tipo_Car
        libero
        veticale
    End Enum

    ''' <summary>
    ''' The explicit values repeat those of the same-named Tipo_CarT members, so a cast between the
    ''' two enums keeps the name of every shared member. Values 1, 2 and 16 are skipped because the
    ''' permanent and eccezionale kinds have no member here.
    ''' </summary>
    Public Enum Tipo_CarP
        ''' <summary>
        ''' Zero is the default value, so an unassigned Tipo_CarP reads as nessuno.
        ''' </summary>
        nessuno = 0
        variabile = 3
        variabile_Categoria_A = 4
        variabile_Categoria_B = 5
        variabile_Categoria_C = 6
        variabile_Categoria_D = 7
        variabile_Categoria_E = 8
        variabile_Categoria_F = 9
        variabile_Categoria_G = 10
        variabile_Categoria_H = 11
        variabile_Vento = 12
        variabile_Neve_min_1000m = 13
        variabile_Neve_mag_1000m = 14
        variabile_Variazioni_Termiche = 15
        variabili_da_traffico_tandem = 17
        variabili_da_traffico_distribuiti = 18
        variabili_da_traffico_folla = 19
        ''' <summary>
        ''' 1000 lies outside Tipo_CarT's range of 0 to 19, so casting tutti to Tipo_CarT gives an
        ''' unnamed value. lin_txt_(Tipo_CarT) returns String.Empty for it.
        ''' </summary>
        tutti = 1000
    End Enum

    ''' <summary>
    ''' Implicit values run from 0 (nessuno) to 19 (variabili_da_traffico_folla), matching the
    ''' explicit numbers in Tipo_CarP for shared names. permanente_strutturale (1),
    ''' permanente_non_strutturale (2) and eccezionale (16) exist only here.
    ''' </summary>
    Public Enum Tipo_CarT
        nessuno
        permanente_strutturale
        permanente_non_strutturale
        variabile
        variabile_Categoria_A
        variabile_Categoria_B
        variabile_Categoria_C
        variabile_Categoria_D
        variabile_Categoria_E
        variabile_Categoria_F
        variabile_Categoria_G
        variabile_Categoria_H
        variabile_Vento
        variabile_Neve_min_1000m
        variabile_Neve_mag_1000m
        variabile_Variazioni_Termiche
        eccezionale
        variabili_da_traffico_tandem
        variabili_da_traffico_distribuiti
        variabili_da_traffico_folla
    End Enum

    Public Enum Tipo_Filo
        a_valle
        a_monte
        a_niente
    End Enum

    Public Enum Tipo_Muro
        a_ca
        a_muratura
        a_fusmur_fonca
    End Enum

    Public Enum Tipo_Palo
        infisso
        trivellato
        elica_continua
        micropalo
    End Enum

    Public Enum Tipo_Ter
        coesivo
        non_coesivo
        roccia
    End Enum

    ''' <summary>
    ''' Implicit values run from 0 to 10. lin_txt_(tipo_cas) maps each one to a short code, and only
    ''' values outside this range give String.Empty.
    ''' </summary>
    Public Enum tipo_cas
        Tens_Amm
        SLU
        Caratteristica
        Frequente
        Quasi_Perm
        SLD
        Non_Utiliz
        Spo_Sis
        SLU_GEO
        SLU_EQU
        altro
    End Enum

#End Region

#Region " Variabili Private Friend "

#End Region

#Region " Usate per Global"

    ''' <summary>
    ''' Clamps both values into the range -100 to 100 and then makes sure fsmax is not below fsmin.
    ''' Both arguments are ByRef, so the caller's variables are changed in place. Comparisons with
    ''' NaN are false, so a NaN passes through unchanged.
    ''' </summary>
    Private Sub RisultatiPerCasoCorreggiFsMinMax(ByRef fsmin As Double, ByRef fsmax As Double)
        If fsmax > 100.0 Then fsmax = 100.0
        If fsmax < -100.0 Then fsmax = -100.0
        If fsmin > 100.0 Then fsmin = 100.0
        If fsmin < -100.0 Then fsmin = -100.0
        ' The order check runs after clamping, so the result stays inside the range. For example,
        ' fsmin=150 and fsmax=20 first give fsmin=100, and then fsmax is raised to 100. Likewise
        ' fsmin=-250 and fsmax=-300 both become -100.
        If fsmax < fsmin Then fsmax = fsmin
    End Sub

    ''' <summary>
    ''' Merges a new check outcome into a running one. NonSuperata absorbs everything, Superata
    ''' holds unless the new value is NonSuperata, and Nessuno takes the new value. Folded over a
    ''' list of outcomes, this gives NonSuperata if any outcome failed, otherwise Superata if any
    ''' passed, otherwise Nessuno. The result is the same whichever way round two outcomes are
    ''' merged. For example, Nessuno then Superata then Nessuno ends at Superata.
    ''' </summary>
    Public Function CombinaTipoRisultati(vecchio As RisultatoVerificaMuro, nuovo As RisultatoVerificaMuro) As RisultatoVerificaMuro
        Select Case vecchio
            Case RisultatoVerificaMuro.Superata
                If nuovo = RisultatoVerificaMuro.NonSuperata Then Return RisultatoVerificaMuro.NonSuperata
                Return RisultatoVerificaMuro.Superata
            Case RisultatoVerificaMuro.NonSuperata
                Return RisultatoVerificaMuro.NonSuperata
            ' This covers Nessuno and any undefined value of vecchio, which are replaced by nuovo
            ' as it stands.
            Case Else
                Return nuovo
        End Select
    End Function

#End Region

#Region " Testi in lingua"
    ''' <summary>
    ''' Chooses between two caller-supplied texts for the same message.
    ''' </summary>
    Public Function lin_txt_(str_it As String, str_en As String, lc As String) As String
        ' String.Compare with ignoreCase True matches "EN" or "En", but the whole string must
        ' match, so "en-US" still gives Italian. A Nothing lc compares as less than "en" and also
        ' gives Italian.
        If String.Compare(lc, "en", True) = 0 Then
            Return str_en
        End If
        Return str_it
    End Function

    ''' <summary>
    ''' Maps each combination type to a short uppercase code for reports. All eleven members appear
    ''' in both language blocks.
    ''' </summary>
    Public Function lin_txt_(v As tipo_cas, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case tipo_cas.Tens_Amm
                    Return "ALLOW_STR"
                Case tipo_cas.SLU
                    Return "ULS"
                Case tipo_cas.Caratteristica
                    Return "SLS_CHAR"
                Case tipo_cas.Frequente
                    Return "SLS_FREQ"
                Case tipo_cas.Quasi_Perm
                    Return "SLS_QPER"
                ' SLD gives the same code in both languages.
                Case tipo_cas.SLD
                    Return "SLD"
                Case tipo_cas.Non_Utiliz
                    Return "Not_Used"
                Case tipo_cas.Spo_Sis
                    Return "SEIS_DISPL"
                Case tipo_cas.SLU_GEO
                    Return "ULS_GEO"
                Case tipo_cas.SLU_EQU
                    Return "ULS_EQU"
                Case tipo_cas.altro
                    Return "other"
            End Select
        End If
        Select Case v
            Case tipo_cas.Tens_Amm
                Return "TENS_AMM"
            Case tipo_cas.SLU
                Return "SLU"
            Case tipo_cas.Caratteristica
                Return "RARA"
            Case tipo_cas.Frequente
                Return "FREQUENTE"
            Case tipo_cas.Quasi_Perm
                Return "QUASI_PERM"
            Case tipo_cas.SLD
                Return "SLD"
            Case tipo_cas.Non_Utiliz
                Return "Non_Utiliz"
            Case tipo_cas.Spo_Sis
                Return "SPO_SIS"
            Case tipo_cas.SLU_GEO
                Return "SLU_GEO"
            Case tipo_cas.SLU_EQU
                Return "SLU_EQU"
            Case tipo_cas.altro
                Return "altro"
            ' This is reached only for values outside 0 to 10, including English requests that
            ' found no match above.
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Case Else covers non_coesivo and any undefined value, so this overload never returns an
    ''' empty string.
    ''' </summary>
    Public Function lin_txt_(v As Tipo_Ter, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case Tipo_Ter.coesivo
                    Return "cohesive"
                Case Tipo_Ter.roccia
                    Return "rock"
                Case Else
                    Return "non cohesive"
            End Select
        End If
        Select Case v
            Case Tipo_Ter.coesivo
                Return "coesivo"
            Case Tipo_Ter.roccia
                Return "roccia"
            Case Else
                Return "non coesivo"
        End Select
    End Function

    ''' <summary>
    ''' Case Else returns the trivellato text for trivellato itself and for any undefined value, so
    ''' an unknown pile type is labelled as bored rather than left empty.
    ''' </summary>
    Public Function lin_txt_(v As Tipo_Palo, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case Tipo_Palo.elica_continua
                    Return "c.f.a."
                Case Tipo_Palo.infisso
                    Return "driven"
                Case Tipo_Palo.micropalo
                    Return "micropile"
                Case Else
                    Return "bored"
            End Select
        End If
        Select Case v
            Case Tipo_Palo.elica_continua
                Return "elica continua"
            Case Tipo_Palo.infisso
                Return "infisso"
            Case Tipo_Palo.micropalo
                Return "micropalo"
            Case Else
                Return "trivellato"
        End Select
    End Function

    ''' <summary>
    ''' Both blocks list the same thirteen soil members. The English block has no Case Else, so an
    ''' unlisted value reaches the Italian Select and returns String.Empty.
    ''' </summary>
    Public Function lin_txt_(v As BustDoixTipoSuolo, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case BustDoixTipoSuolo.Ghiaia
                    Return "Gravel"
                Case BustDoixTipoSuolo.GhiaiaSabbiosa
                    Return "Sandy Gravel"
                Case BustDoixTipoSuolo.SabbiaGhiaiosa
                    Return "Gravelly sand"
                Case BustDoixTipoSuolo.SabbiaGrossolana
                    Return "Coarse Sand"
                Case BustDoixTipoSuolo.SabbiaMedia
                    Return "Medium Sand"
                Case BustDoixTipoSuolo.SabbiaFina
                    Return "Fine Sand"
                Case BustDoixTipoSuolo.SabbiaLimosa
                    Return "Silty Sand"
                Case BustDoixTipoSuolo.Limo
                    Return "Silt"
                Case BustDoixTipoSuolo.Argilla
                    Return "Clay"
                Case BustDoixTipoSuolo.Marna
                    Return "Marl"
                Case BustDoixTipoSuolo.CalcariMarnosi
                    Return "Marly limestone"
                Case BustDoixTipoSuolo.GessoAlteratoEFratturato
                    Return "Weathered or Fragmented Chalk"
                Case BustDoixTipoSuolo.RocciaAlterataFratturata
                    Return "Weathered or Fragmented Rock"
            End Select
        End If
        Select Case v
            Case BustDoixTipoSuolo.Ghiaia
                Return "Ghiaia"
            Case BustDoixTipoSuolo.GhiaiaSabbiosa
                Return "Ghiaia Sabbiosa"
            Case BustDoixTipoSuolo.SabbiaGhiaiosa
                Return "Sabbia Ghiaiosa"
            Case BustDoixTipoSuolo.SabbiaGrossolana
                Return "Sabbia Grossolana"
            Case BustDoixTipoSuolo.SabbiaMedia
                Return "Sabbia Media"
            Case BustDoixTipoSuolo.SabbiaFina
                Return "Sabbia Fina"
            Case BustDoixTipoSuolo.SabbiaLimosa
                Return "Sabbia Limosa"
            Case BustDoixTipoSuolo.Limo
                Return "Limo"
            Case BustDoixTipoSuolo.Argilla
                Return "Argilla"
            Case BustDoixTipoSuolo.Marna
                Return "Marna"
            Case BustDoixTipoSuolo.CalcariMarnosi
                Return "CalcariMarnosi"
            Case BustDoixTipoSuolo.GessoAlteratoEFratturato
                Return "Gesso Alterato e Fratturato"
            Case BustDoixTipoSuolo.RocciaAlterataFratturata
                Return "Roccia Alterata e Fratturata"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' The two injection kinds differ only in their parenthesised note. An unlisted value falls
    ''' through the English block and gets String.Empty from the Italian one.
    ''' </summary>
    Public Function lin_txt_(v As BustDoixTipoIniezione, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case BustDoixTipoIniezione.IRS
                    Return "IRS (several injections)"
                Case BustDoixTipoIniezione.IGU
                    Return "IGU (one injection)"
            End Select
        End If
        Select Case v
            Case BustDoixTipoIniezione.IRS
                Return "IRS (iniezioni ripetute)"
            Case BustDoixTipoIniezione.IGU
                Return "IGU (iniezione unica)"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Same two-level lookup as the other BustDoix overloads. An unlisted anchorage value gives
    ''' String.Empty in either language.
    ''' </summary>
    Public Function lin_txt_(v As BustDoixTipoAncoraggio, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case BustDoixTipoAncoraggio.Tirante
                    Return "Tieback"
                Case BustDoixTipoAncoraggio.Micropalo
                    Return "Micropile"
            End Select
        End If
        Select Case v
            Case BustDoixTipoAncoraggio.Tirante
                Return "Tirante"
            Case BustDoixTipoAncoraggio.Micropalo
                Return "Micropalo"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Returns the duration label. Any value other than the two listed falls through to the Italian
    ''' Case Else and gives String.Empty.
    ''' </summary>
    Public Function lin_txt_(v As BustDoixDurata, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case BustDoixDurata.Provvisorio
                    Return "Temporary"
                Case BustDoixDurata.Permanente
                    Return "Permanent"
            End Select
        End If
        Select Case v
            Case BustDoixDurata.Provvisorio
                Return "Provvisorio"
            Case BustDoixDurata.Permanente
                Return "Permanente"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' All twenty members have a label in both languages. The Italian texts abbreviate the
    ''' permanent kinds as "perm.", and only undefined values, such as a cast Tipo_CarP.tutti, reach
    ''' String.Empty.
    ''' </summary>
    Public Function lin_txt_(v As Tipo_CarT, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case Tipo_CarT.nessuno
                    Return "none"
                Case Tipo_CarT.permanente_strutturale
                    Return "permanent (structural)"
                Case Tipo_CarT.permanente_non_strutturale
                    Return "permanent (nonstructural)"
                Case Tipo_CarT.variabile
                    Return "variable (psi=1)"
                Case Tipo_CarT.variabile_Categoria_A
                    Return "variable Category A"
                Case Tipo_CarT.variabile_Categoria_B
                    Return "variable Category B"
                Case Tipo_CarT.variabile_Categoria_C
                    Return "variable Category C"
                Case Tipo_CarT.variabile_Categoria_D
                    Return "variable Category D"
                Case Tipo_CarT.variabile_Categoria_E
                    Return "variable Category E"
                Case Tipo_CarT.variabile_Categoria_F
                    Return "variable Category F"
                Case Tipo_CarT.variabile_Categoria_G
                    Return "variable Category G"
                Case Tipo_CarT.variabile_Categoria_H
                    Return "variable Category H"
                Case Tipo_CarT.variabile_Vento
                    Return "wind loads"
                Case Tipo_CarT.variabile_Neve_min_1000m
                    Return "snow loads (<1000 m)"
                Case Tipo_CarT.variabile_Neve_mag_1000m
                    Return "snow loads (>1000 m)"
                Case Tipo_CarT.variabile_Variazioni_Termiche
                    Return "temperature (non-fire)"
                Case Tipo_CarT.eccezionale
                    Return "accidental action"
                Case Tipo_CarT.variabili_da_traffico_tandem
                    Return "traffic load (tandem)"
                Case Tipo_CarT.variabili_da_traffico_distribuiti
                    Return "traffic load (uniformly distributed)"
                Case Tipo_CarT.variabili_da_traffico_folla
                    Return "traffic load (crowd)"
            End Select
        End If
        Select Case v
            Case Tipo_CarT.nessuno
                Return "nessuno"
            Case Tipo_CarT.permanente_strutturale
                Return "perm. strutturale"
            Case Tipo_CarT.permanente_non_strutturale
                Return "perm. non strutturale"
            Case Tipo_CarT.variabile
                Return "variabile (psi=1)"
            Case Tipo_CarT.variabile_Categoria_A
                Return "variabile Categoria A"
            Case Tipo_CarT.variabile_Categoria_B
                Return "variabile Categoria B"
            Case Tipo_CarT.variabile_Categoria_C
                Return "variabile Categoria C"
            Case Tipo_CarT.variabile_Categoria_D
                Return "variabile Categoria D"
            Case Tipo_CarT.variabile_Categoria_E
                Return "variabile Categoria E"
            Case Tipo_CarT.variabile_Categoria_F
                Return "variabile Categoria F"
            Case Tipo_CarT.variabile_Categoria_G
                Return "variabile Categoria G"
            Case Tipo_CarT.variabile_Categoria_H
                Return "variabile Categoria H"
            Case Tipo_CarT.variabile_Vento
                Return "variabile Vento"
            Case Tipo_CarT.variabile_Neve_min_1000m
                Return "variabile Neve (<1000 m)"
            Case Tipo_CarT.variabile_Neve_mag_1000m
                Return "variabile Neve (>1000 m)"
            Case Tipo_CarT.variabile_Variazioni_Termiche
                Return "variabile Variaz.Termiche"
            Case Tipo_CarT.eccezionale
                Return "eccezionale"
            Case Tipo_CarT.variabili_da_traffico_tandem
                Return "variabile da traffico (tandem)"
            Case Tipo_CarT.variabili_da_traffico_distribuiti
                Return "variabile da traffico (distribuiti)"
            Case Tipo_CarT.variabili_da_traffico_folla
                Return "variabile da traffico (folla)"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Lists every Tipo_CarP member, including tutti, in both blocks. Neither Select has a Case
    ''' Else, so an unlisted value in either language ends at the shared return below. For example,
    ''' a value of 16 cast to Tipo_CarP gives String.Empty.
    ''' </summary>
    Public Function lin_txt_(v As Tipo_CarP, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case Tipo_CarP.tutti
                    Return "everyone"
                Case Tipo_CarP.nessuno
                    Return "none"
                Case Tipo_CarP.variabile
                    Return "variable (psi=1)"
                Case Tipo_CarP.variabile_Categoria_A
                    Return "variable Category A"
                Case Tipo_CarP.variabile_Categoria_B
                    Return "variable Category B"
                Case Tipo_CarP.variabile_Categoria_C
                    Return "variable Category C"
                Case Tipo_CarP.variabile_Categoria_D
                    Return "variable Category D"
                Case Tipo_CarP.variabile_Categoria_E
                    Return "variable Category E"
                Case Tipo_CarP.variabile_Categoria_F
                    Return "variable Category F"
                Case Tipo_CarP.variabile_Categoria_G
                    Return "variable Category G"
                Case Tipo_CarP.variabile_Categoria_H
                    Return "variable Category H"
                Case Tipo_CarP.variabile_Vento
                    Return "wind loads"
                Case Tipo_CarP.variabile_Neve_min_1000m
                    Return "snow loads (<1000 m)"
                Case Tipo_CarP.variabile_Neve_mag_1000m
                    Return "snow loads (>1000 m)"
                Case Tipo_CarP.variabile_Variazioni_Termiche
                    Return "temperature (non-fire)"
                Case Tipo_CarP.variabili_da_traffico_tandem
                    Return "traffic load (tandem)"
                Case Tipo_CarP.variabili_da_traffico_distribuiti
                    Return "traffic load (uniformly distributed)"
                Case Tipo_CarP.variabili_da_traffico_folla
                    Return "traffic load (crowd)"
            End Select
        End If
        Select Case v
            Case Tipo_CarP.tutti
                Return "tutti"
            Case Tipo_CarP.nessuno
                Return "nessuno"
            Case Tipo_CarP.variabile
                Return "variabile (psi=1)"
            Case Tipo_CarP.variabile_Categoria_A
                Return "variabile Categoria A"
            Case Tipo_CarP.variabile_Categoria_B
                Return "variabile Categoria B"
            Case Tipo_CarP.variabile_Categoria_C
                Return "variabile Categoria C"
            Case Tipo_CarP.variabile_Categoria_D
                Return "variabile Categoria D"
            Case Tipo_CarP.variabile_Categoria_E
                Return "variabile Categoria E"
            Case Tipo_CarP.variabile_Categoria_F
                Return "variabile Categoria F"
            Case Tipo_CarP.variabile_Categoria_G
                Return "variabile Categoria G"
            Case Tipo_CarP.variabile_Categoria_H
                Return "variabile Categoria H"
            Case Tipo_CarP.variabile_Vento
                Return "variabile Vento"
            Case Tipo_CarP.variabile_Neve_min_1000m
                Return "variabile Neve (<1000 m)"
            Case Tipo_CarP.variabile_Neve_mag_1000m
                Return "variabile Neve (>1000 m)"
            Case Tipo_CarP.variabile_Variazioni_Termiche
                Return "variabile Variaz.Termiche"
            Case Tipo_CarP.variabili_da_traffico_tandem
                Return "variabile da traffico (tandem)"
            Case Tipo_CarP.variabili_da_traffico_distribuiti
                Return "variabile da traffico (distribuiti)"
            Case Tipo_CarP.variabili_da_traffico_folla
                Return "variabile da traffico (folla)"
        End Select
        ' Reached by any value that neither Select matched.
        Return String.Empty
    End Function

    ''' <summary>
    ''' The label names the concrete exposure classes grouped under each level, and the grouping
    ''' depends on NOR_nor. For example, aggressivo with lc "en" gives "moderate to severe (XC2,
    ''' XC3, XC4)" under EC, but "(XC4, XD1, XS1, XA1, XA2, XF2, XF3)" under any other standard.
    ''' </summary>
    Public Function lin_txt_(v As Cond_Amb, lc As String) As String
        ' The EC check comes before the language check, so EC labels never fall through to the NTC
        ' lists below. An unmatched English value under EC ends at the EC Italian Case Else.
        If NOR_nor = NormativaUsata.EC Then
            If String.Compare(lc, "en", True) = 0 Then
                Select Case v
                    Case Cond_Amb.ordinario
                        Return "moderate (X0, XC1)"
                    Case Cond_Amb.aggressivo
                        Return "moderate to severe (XC2, XC3, XC4)"
                    Case Cond_Amb.molto_aggressivo
                        Return "severe (XD1, XD2, XS1, XS2, XS3)"
                End Select
            End If
            Select Case v
                Case Cond_Amb.ordinario
                    Return "ordinario (X0, XC1)"
                Case Cond_Amb.aggressivo
                    Return "aggressivo (XC2, XC3, XC4)"
                Case Cond_Amb.molto_aggressivo
                    Return "molto aggressivo (XD1, XD2, XS1, XS2, XS3)"
                Case Else
                    Return String.Empty
            End Select
        End If
        ' This is used for NTC and for any other NOR_nor value that is not EC.
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case Cond_Amb.ordinario
                    Return "moderate (X0, XC1, XC2, XC3)"
                Case Cond_Amb.aggressivo
                    Return "moderate to severe (XC4, XD1, XS1, XA1, XA2, XF2, XF3)"
                Case Cond_Amb.molto_aggressivo
                    Return "severe (XD2, XD3, XS2, XS3, XA3, XF4)"
            End Select
        End If
        Select Case v
            Case Cond_Amb.ordinario
                Return "ordinario (X0, XC1, XC2, XC3)"
            Case Cond_Amb.aggressivo
                Return "aggressivo (XC4, XD1, XS1, XA1, XA2, XF2, XF3)"
            Case Cond_Amb.molto_aggressivo
                Return "molto aggressivo (XD2, XD3, XS2, XS3, XA3, XF4)"
        End Select
        ' Reached only for a Cond_Amb value outside the three members when EC is not selected.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the display name of the section shape. An unlisted value falls through the English
    ''' block to the Italian Case Else and gives String.Empty.
    ''' </summary>
    Public Function lin_txt_(v As FormaSezione, lc As String) As String
        If String.Compare(lc, "en", True) = 0 Then
            Select Case v
                Case FormaSezione.Rettangolare
                    Return "Rectangular"
                Case FormaSezione.T_Simmetrica
                    Return "T Beam"
                Case FormaSezione.T_Rovescia_Simmetrica
                    Return "Inverted T-Beam"
                Case FormaSezione.Poligonale
                    Return "Polygonal"
                Case FormaSezione.T_Doppia_Simmetrica
                    Return "Double Tee"
            End Select
        End If
        Select Case v
            Case FormaSezione.Rettangolare
                Return "Rettangolare"
            Case FormaSezione.T_Simmetrica
                Return "T Simmetrica"
            Case FormaSezione.T_Rovescia_Simmetrica
                Return "T Rovescia Simmetrica"
            Case FormaSezione.Poligonale
                Return "Poligonale"
            Case FormaSezione.T_Doppia_Simmetrica
                Return "T Doppia Simmetrica"
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region

End Module
End Namespace
