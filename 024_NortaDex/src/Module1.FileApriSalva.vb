Imports System.Reflection
Imports MideVan

'-----------------------------------------------------------
' File di progetto e risultati
'-----------------------------------------------------------
Partial Public Module Module1

    ''' <summary>
    ''' Variabili del progetto scritte nel file, per nome. I risultati non si salvano: si
    ''' ottengono ripetendo generazione e calcolo.
    ''' </summary>
    Private ReadOnly NomiDati() As String = { _
        "gp_titolo", "gp_commit", "gp_locali", "gp_proget", "gp_norma", "gp_attsis", "gp_kh", "gp_kv", "gp_fellen", "gp_bishop", "gp_janbus", "gp_janbuc", "gp_morpri", "gp_spence", "gp_sarma", _
        "gp_attcar", "gp_attfal", "gp_attint", "gp_attgra", "gp_attrin", _
        "gp_numstra", "gp_punstr", "gp_xistra", "gp_yistra", "gp_terstr", "gp_nomstr", _
        "gp_numter", "gp_nomter", "gp_colore", "gp_punret", "gp_gamter", "gp_gamsat", "gp_coeter", "gp_fiater", "gp_cunter", "gp_nondre", _
        "gp_npfalda", "gp_xfalda", "gp_yfalda", _
        "gp_numcar", "gp_caratt", "gp_nomcar", "gp_colcar", "gp_tipcar", "gp_durcar", "gp_xinizi", "gp_xfinal", "gp_yinizi", "gp_yfinal", _
        "gp_qinizi", "gp_qfinal", "gp_inserx", "gp_insery", "gp_dircar", "gp_inccar", _
        "gp_nmur", "gp_xmur", "gp_ymur", "gp_punmur", "gp_numtmu", "gp_murnom", "gp_murbas", "gp_muralt", "gp_murtes", "gp_murgam", _
        "gp_ngra", "gp_xgra", "gp_ygra", "gp_pungra", "gp_numtgr", "gp_granom", "gp_granum", "gp_grapda", "gp_graalz", _
        "gp_ntir", "gp_xtir", "gp_ytir", "gp_puntir", "gp_numtti", "gp_tirnom", "gp_tirinc", "gp_tirlib", "gp_tirbul", "gp_tirdia", _
        "gp_tirtir", "gp_tirint", "gp_tirare", "gp_tirsig", "gp_tiradr", _
        "gp_nter", "gp_xter", "gp_yter", "gp_punter", "gp_numtte", "gp_ternom", "gp_terlar", "gp_teralt", "gp_terres", "gp_tergam", "gp_terfia", "gp_ternli", _
        "gp_npal", "gp_xpal", "gp_ypal", "gp_punpal", "gp_numtpa", "gp_palnom", "gp_pallun", "gp_palint", "gp_paldia", _
        "gp_rstagu", "gp_rsmomu", "gp_rstagv", "gp_rsmomv", _
        "gp_nrin", "gp_xrin", "gp_yrin", "gp_punrin", "gp_numtri", "gp_rinnom", "gp_rinlar", "gp_rinalt", "gp_rinsca", "gp_rinter", _
        "gp_suprot", "gp_supcir", "gp_nstrisce", "gp_xorigi", "gp_yorigi", "gp_xpasso", "gp_ypasso", "gp_rotcent", "gp_xnum", "gp_ynum", _
        "gp_raggio", "gp_raginc", "gp_ragninc", "gp_tiprag", "gp_x1punt", "gp_y1punt", "gp_x2punt", "gp_y2punt", _
        "gp_segnum", "gp_segmex", "gp_segmey", "gp_insnpu", "gp_ntrasl", "gp_dxtras", "gp_dytras", "gp_numpunt", "gp_xspunto", "gp_yspunto", _
        "gp_hcoord", "gp_hcoor_aut", "gp_col_scritic", "gp_col_scritik", "gp_col_strisce", "gp_col_superfi", _
        "gp_spe_scritic", "gp_spe_strisce", "gp_spe_superfi", _
        "gp_minx", "gp_maxx", "gp_miny", "gp_maxy", "gp_originx", "gp_originy", "gp_pasgrx", "gp_pasgry"}

    ''' <summary>
    ''' Looks up a public static field of the module by name. Each entry in NomiDati must match a
    ''' field name exactly, because both saving and opening reach the project variables only through
    ''' this lookup.
    ''' </summary>
    Private Function CampoDati(ByVal nome As String) As FieldInfo
        Return GetType(Module1).GetField(nome, BindingFlags.Public Or BindingFlags.Static)
    End Function

    ' Valore nullo di un dato: non si scrive, e all'apertura è quello di partenza.
    Private Function ValoreNullo(ByVal v As Object) As Boolean
        ' Null values are skipped when saving. FileApri resets every field to its default before
        ' reading, so an omitted value comes back as Nothing, zero, False or Color.Empty.
        If v Is Nothing Then Return True
        ' An empty string counts as null, so it is not written and reopens as Nothing rather than
        ' as an empty string.
        If TypeOf v Is String Then Return CStr(v).Length = 0
        If TypeOf v Is Boolean Then Return Not CBool(v)
        ' Only Color.Empty is null; a transparent black from Color.FromArgb(0) is not empty, so it
        ' is written as "0".
        If TypeOf v Is Color Then Return CType(v, Color).IsEmpty
        ' Numbers and enums are compared as Double, so an enum member whose value is 0 is never
        ' written and reopens as that same member.
        Return Convert.ToDouble(v) = 0
    End Function

    Private Function TestoValore(ByVal v As Object) As String
        ' Colors are stored as their ARGB integer; XmlConvert keeps the text independent of the
        ' regional settings, so the decimal separator is always a point.
        If TypeOf v Is Color Then Return Xml.XmlConvert.ToString(CType(v, Color).ToArgb)
        If TypeOf v Is String Then Return CStr(v)
        If TypeOf v Is Boolean Then Return Xml.XmlConvert.ToString(CBool(v))
        ' Every other type, including integers, Singles and enums, is written as a Double;
        ' ValoreDaTesto converts it back to the field's own type.
        Return Xml.XmlConvert.ToString(Convert.ToDouble(v))
    End Function

    Private Function ValoreDaTesto(ByVal t As Type, ByVal dt As AppApriFile.InfoDato) As Object
        ' Inverse of TestoValore: t is the field type for scalars and the element type for arrays.
        If t Is GetType(String) Then Return dt.Valore
        If t Is GetType(Boolean) Then Return dt.ValoreBoolean
        If t Is GetType(Color) Then Return Color.FromArgb(dt.ValoreInteger)
        If t.IsEnum Then Return [Enum].ToObject(t, dt.ValoreInteger)
        ' For example, a Single 0.5F saved as "0.5" is read as the Double 0.5 and ChangeType turns
        ' it back into 0.5F.
        Return Convert.ChangeType(dt.ValoreDouble, t)
    End Function

    ''' <summary>Scrive i dati del progetto nel file nomefile.</summary>
    Public Sub FileSalva(ByVal nomefile As String)
        ' The program name written in the header is the one FileApri requires before it reads
        ' anything.
        AppSalvaFile.IniziaSalvataggio(nomefile, "NortaDex", g_dp.Release)
        Try
            For Each nome As String In NomiDati
                Dim v As Object = CampoDati(nome).GetValue(Nothing)
                ' Scalars are written by name alone; array elements are written with their
                ' indices, and null elements are skipped.
                Dim a As Array = TryCast(v, Array)
                If a Is Nothing Then
                    If Not ValoreNullo(v) Then AppSalvaFile.SalvaValore(nome, TestoValore(v))
                ElseIf a.Rank = 1 Then
                    For i As Integer = 0 To a.GetLength(0) - 1
                        If Not ValoreNullo(a.GetValue(i)) Then AppSalvaFile.SalvaValore(nome, TestoValore(a.GetValue(i)), i)
                    Next
                Else
                    ' Any array that is not one-dimensional is walked as two-dimensional, row
                    ' index first, which is the order FileApri passes to SetValue.
                    For i As Integer = 0 To a.GetLength(0) - 1
                        For j As Integer = 0 To a.GetLength(1) - 1
                            If Not ValoreNullo(a.GetValue(i, j)) Then AppSalvaFile.SalvaValore(nome, TestoValore(a.GetValue(i, j)), i, j)
                        Next
                    Next
                End If
            Next
        Finally
            ' Finally closes the file even when reading a field or writing a value throws.
            AppSalvaFile.TerminaSalvataggio()
        End Try
    End Sub

    ''' <summary>Legge il progetto dal file nomefile; i risultati precedenti sono cancellati.</summary>
    Public Sub FileApri(ByVal nomefile As String)
        Dim pg As New AppApriFile.InfoProgramma
        Dim dt As New AppApriFile.InfoDato
        ' IniziaLettura fills pg with the file header, which is checked on the next line.
        AppApriFile.IniziaLettura(nomefile, pg)
        Try
            ' Throwing inside Try still closes the file through Finally. It leaves the project
            ' variables untouched, because the reset comes only after this check.
            If pg.NomeProgramma <> "NortaDex" Then Throw New ArgumentException("Il file non è un progetto di " & g_dp.TitoloProg & ".")
            ' dati a zero, poi quelli del file
            For Each nome As String In NomiDati
                Dim f As FieldInfo = CampoDati(nome)
                Dim a As Array = TryCast(f.GetValue(Nothing), Array)
                If a IsNot Nothing Then
                    ' Arrays are cleared in place, so they keep the size they already have; the
                    ' indices read from the file must fall within it.
                    Array.Clear(a, 0, a.Length)
                ElseIf f.FieldType.IsValueType Then
                    ' For value types, this gives 0, False or Color.Empty, matching what
                    ' ValoreNullo treats as not written.
                    f.SetValue(Nothing, Activator.CreateInstance(f.FieldType))
                Else
                    f.SetValue(Nothing, Nothing)
                End If
            Next
            While AppApriFile.LeggiValore(dt)
                ' Names not in NomiDati are ignored, so the file cannot set any other field of the
                ' module.
                If Array.IndexOf(NomiDati, dt.Nome) < 0 Then Continue While
                Dim f As FieldInfo = CampoDati(dt.Nome)
                Dim a As Array = TryCast(f.GetValue(Nothing), Array)
                If a Is Nothing Then
                    f.SetValue(Nothing, ValoreDaTesto(f.FieldType, dt))
                ElseIf a.Rank = 1 Then
                    ' The element type, not the array type, drives the conversion of each value.
                    a.SetValue(ValoreDaTesto(f.FieldType.GetElementType, dt), dt.Indice(0))
                Else
                    a.SetValue(ValoreDaTesto(f.FieldType.GetElementType, dt), dt.Indice(0), dt.Indice(1))
                End If
            End While
        Finally
            AppApriFile.TerminaLettura()
        End Try
        ' Results are not saved, so they are cleared. This runs only when reading succeeded,
        ' because an exception leaves the Sub after Finally.
        CancellaRisultati(True)
        ' After opening, the first load is selected.
        gp_carsel = 0
        ' gp_verso is recomputed from the strata just read, since it is not among the saved names.
        ControllaOrientamentoProfilo()
    End Sub

    ''' <summary>
    ''' Cancella i fattori di sicurezza e le strisce; con tutto anche i centri e le superfici
    ''' generate (resta la superficie generica inserita).
    ''' </summary>
    Public Sub CancellaRisultati(ByVal tutto As Boolean)
        ' The seven arrays are gathered into one array of references, so each one is cleared in
        ' place by a single loop.
        For Each a As Array In New Array() {gp_fsfellen, gp_fsbishop, gp_fsjanbus, gp_fsjanbuc, gp_fsmorpri, gp_fsspence, gp_fssarma}
            Array.Clear(a, 0, a.Length)
        Next
        ' Minimum safety factors are reset along with their arrays.
        gp_fsfell_min = 0 : gp_fsbish_min = 0 : gp_fsjanb_s_min = 0 : gp_fsjanb_c_min = 0 : gp_fsmopr_min = 0 : gp_fsspen_min = 0 : gp_fssarm_min = 0
        gp_fellen_on = False : gp_bishop_on = False : gp_janbus_on = False : gp_janbuc_on = False
        gp_morpri_on = False : gp_spence_on = False : gp_sarma_on = False
        ' The flags for the last calculation and selection go back to false, so nothing is drawn
        ' or shown as computed.
        gp_calces = False
        gp_selez = False
        gp_numpal = 0
        ' With tutto false, the grid of centres and the generated surfaces survive, and only the
        ' per-method results are cleared.
        If tutto Then
            gp_ncentri = 0
            gp_nsuptot = 0
            Array.Clear(gp_numsup, 0, gp_numsup.Length)
            gp_nsuper = 0
            gp_supgen = False
        End If
    End Sub

End Module
