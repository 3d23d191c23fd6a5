' Writes the iteration-diagram state held in shared DI1_ and related globals to a named file, and
' reads it back into them. FileSalva opens a save session, writes each value under a text key with
' zero, one or two integer indices, and then closes the session. FileApri reads the stored entries
' one at a time and sends each to the global with the same key. The key strings link the two
' sides: if a key is renamed on only one side, that value silently stops loading.
Imports MideVan

Module ModuloSalvaApri

    ''' <summary>
    ''' Counts such as DI1_numgru, DI1_numTern, DI1_numsol and DI1_segnum are written before the
    ''' loops they bound. Those counts alone decide how many array entries reach the file, so array
    ''' slots beyond a count are never saved.
    ''' </summary>
    Public Sub FileSalva(ByVal nomefile As String)
        Dim i, j As Integer

        ' Opens the save session with the target file, a fixed tag and g_dp.Release. Every
        ' SalvaValore call below belongs to this session until TerminaSalvataggio closes it.
        AppSalvaFile.IniziaSalvataggio(nomefile, "CalreNo", g_dp.Release)

        AppSalvaFile.SalvaValore("DI1_dessez", DI1_dessez)
        AppSalvaFile.SalvaValore("DI1_tipsez", DI1_tipsez)
        AppSalvaFile.SalvaValore("DI1_numgru", DI1_numgru)
        ' For each group this writes its description, point count and ordinate range, then its
        ' points. With DI1_numgru = 0 the body never runs and only the count itself is saved.
        For i = 0 To DI1_numgru - 1
            AppSalvaFile.SalvaValore("DI1_desgru", DI1_desgru(i), i)
            AppSalvaFile.SalvaValore("DI1_numpgr", DI1_numpgr(i), i)
            AppSalvaFile.SalvaValore("DI1_ordpun_min", DI1_ordpun_min(i), i)
            AppSalvaFile.SalvaValore("DI1_ordpun_max", DI1_ordpun_max(i), i)
            ' The upper bound is DI1_numpgr(i) itself, not minus one, so a group with
            ' DI1_numpgr(i) = 3 writes four points, j = 0 to 3. FileApri stores back whatever
            ' indices it finds, so both sides agree.
            For j = 0 To DI1_numpgr(i)
                AppSalvaFile.SalvaValore("DI1_ascpun", DI1_ascpun(i, j), i, j)
                AppSalvaFile.SalvaValore("DI1_ordpun", DI1_ordpun(i, j), i, j)
                AppSalvaFile.SalvaValore("DI1_infpun", DI1_infpun(i, j), i, j)
            Next
        Next
        AppSalvaFile.SalvaValore("DI1_numTern", DI1_numTern)
        ' Each entry is three doubles stored under parallel keys that share the index i.
        For i = 0 To DI1_numTern - 1
            AppSalvaFile.SalvaValore("DI1_val1ter", DI1_val1ter(i), i)
            AppSalvaFile.SalvaValore("DI1_val2ter", DI1_val2ter(i), i)
            AppSalvaFile.SalvaValore("DI1_val3ter", DI1_val3ter(i), i)
        Next

        AppSalvaFile.SalvaValore("DI1_numsol", DI1_numsol)
        ' Each entry writes three parallel values under the same index i, DI1_numsol entries in
        ' all.
        For i = 0 To DI1_numsol - 1
            AppSalvaFile.SalvaValore("DI1_mzsoll", DI1_mzsoll(i), i)
            AppSalvaFile.SalvaValore("DI1_mysoll", DI1_mysoll(i), i)
            AppSalvaFile.SalvaValore("DI1_nsoll", DI1_nsoll(i), i)
        Next

        ' The overall extremes are saved as scalars exactly as currently held; they are not
        ' recomputed here from the arrays.
        AppSalvaFile.SalvaValore("DI1_ordpun_minmin", DI1_ordpun_minmin)
        AppSalvaFile.SalvaValore("DI1_ordpun_maxmax", DI1_ordpun_maxmax)
        AppSalvaFile.SalvaValore("DI1_mzsoll_min", DI1_mzsoll_min)
        AppSalvaFile.SalvaValore("DI1_mzsoll_max", DI1_mzsoll_max)
        AppSalvaFile.SalvaValore("DI1_mysoll_min", DI1_mysoll_min)
        AppSalvaFile.SalvaValore("DI1_mysoll_max", DI1_mysoll_max)
        AppSalvaFile.SalvaValore("DI1_nsoll_min", DI1_nsoll_min)
        AppSalvaFile.SalvaValore("DI1_nsoll_max", DI1_nsoll_max)

        ' This is a second pass over the same groups for the segment data. Here the inner loop
        ' stops at DI1_segnum(i) - 1, so a segment count of 2 writes j = 0 and 1 only.
        For i = 0 To DI1_numgru - 1
            AppSalvaFile.SalvaValore("DI1_segpbt", DI1_segpbt(i), i)
            AppSalvaFile.SalvaValore("DI1_segvis", DI1_segvis(i), i)
            AppSalvaFile.SalvaValore("DI1_segnum", DI1_segnum(i), i)
            For j = 0 To DI1_segnum(i) - 1
                AppSalvaFile.SalvaValore("DI1_segip1", DI1_segip1(i, j), i, j)
                AppSalvaFile.SalvaValore("DI1_segip2", DI1_segip2(i, j), i, j)
            Next
        Next

        AppSalvaFile.SalvaValore("DI1_diamp", DI1_diamp)
        AppSalvaFile.SalvaValore("DI1_diamptern", DI1_diamptern)
        AppSalvaFile.SalvaValore("DI1_alttesto", DI1_alttesto)
        AppSalvaFile.SalvaValore("DI1_alttesto2", DI1_alttesto2)
        AppSalvaFile.SalvaValore("DI1_alttesto3", DI1_alttesto3)

        AppSalvaFile.SalvaValore("funatt_dg", funatt_dg)

        AppSalvaFile.SalvaValore("val1_txt", val1_txt)
        AppSalvaFile.SalvaValore("val2_txt", val2_txt)
        AppSalvaFile.SalvaValore("val3_txt", val3_txt)
        AppSalvaFile.SalvaValore("val1_num", val1_num)
        AppSalvaFile.SalvaValore("val2_num", val2_num)
        AppSalvaFile.SalvaValore("val3_num", val3_num)

        ' Ends the session opened by IniziaSalvataggio; the two calls must stay paired around all
        ' the SalvaValore calls.
        AppSalvaFile.TerminaSalvataggio()

    End Sub

    ''' <summary>
    ''' Entries are applied in the order they appear in the file, because each one carries its own
    ''' name and indices rather than relying on position. Arrays are assigned through the stored
    ''' indices without being resized, so they must already be large enough for the highest index in
    ''' the file.
    ''' </summary>
    Public Sub FileApri(ByVal nomefile As String)
        Dim prog_inf As New AppApriFile.InfoProgramma
        Dim dato As New AppApriFile.InfoDato

        ' prog_inf is handed to the reader at the start of the session and is not consulted
        ' afterwards in this routine.
        AppApriFile.IniziaLettura(nomefile, prog_inf)

        ' LeggiValore fills dato with the next entry and returns False when there are no more,
        ' which ends the loop.
        Do While AppApriFile.LeggiValore(dato)

            ' A name with no matching Case is skipped silently. Any global whose name is absent
            ' from the file keeps the value it had before the call, so earlier data can survive
            ' loading a file that lacks some keys.
            Select Case dato.Nome
                Case "DI1_dessez"
                    ' Text fields take Valore directly, while the other cases use ValoreInteger,
                    ' ValoreDouble or ValoreBoolean to convert the stored value to the type the
                    ' global holds.
                    DI1_dessez = dato.Valore
                Case "DI1_tipsez"
                    DI1_tipsez = dato.Valore
                Case "DI1_numgru"
                    DI1_numgru = dato.ValoreInteger
                Case "DI1_desgru"
                    ' Indice(0) is the first index passed to SalvaValore when saving; for
                    ' two-dimensional arrays Indice(1) is the second.
                    DI1_desgru(dato.Indice(0)) = dato.Valore
                Case "DI1_numpgr"
                    DI1_numpgr(dato.Indice(0)) = dato.ValoreInteger
                Case "DI1_ascpun"
                    DI1_ascpun(dato.Indice(0), dato.Indice(1)) = dato.ValoreDouble
                Case "DI1_ordpun"
                    DI1_ordpun(dato.Indice(0), dato.Indice(1)) = dato.ValoreDouble
                Case "DI1_infpun"
                    DI1_infpun(dato.Indice(0), dato.Indice(1)) = dato.Valore
                Case "DI1_val1ter"
                    DI1_val1ter(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_val2ter"
                    DI1_val2ter(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_val3ter"
                    DI1_val3ter(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_numTern"
                    DI1_numTern = dato.ValoreInteger
                Case "DI1_numsol"
                    DI1_numsol = dato.ValoreInteger
                Case "DI1_mzsoll"
                    DI1_mzsoll(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_mysoll"
                    DI1_mysoll(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_nsoll"
                    DI1_nsoll(dato.Indice(0)) = dato.ValoreDouble


                Case "DI1_ascpun_min"
                    DI1_ascpun_min(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_ascpun_max"
                    DI1_ascpun_max(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_ascpun_minmin"
                    DI1_ascpun_minmin = dato.ValoreDouble
                Case "DI1_ascpun_maxmax"
                    DI1_ascpun_maxmax = dato.ValoreDouble


                Case "DI1_ordpun_min"
                    DI1_ordpun_min(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_ordpun_max"
                    DI1_ordpun_max(dato.Indice(0)) = dato.ValoreDouble
                Case "DI1_ordpun_minmin"
                    DI1_ordpun_minmin = dato.ValoreDouble
                Case "DI1_ordpun_maxmax"
                    DI1_ordpun_maxmax = dato.ValoreDouble
                Case "DI1_mzsoll_min"
                    DI1_mzsoll_min = dato.ValoreDouble
                Case "DI1_mzsoll_max"
                    DI1_mzsoll_max = dato.ValoreDouble
                Case "DI1_mysoll_min"
                    DI1_mysoll_min = dato.ValoreDouble
                Case "DI1_mysoll_max"
                    DI1_mysoll_max = dato.ValoreDouble
                Case "DI1_nsoll_min"
                    DI1_nsoll_min = dato.ValoreDouble
                Case "DI1_nsoll_max"
                    DI1_nsoll_max = dato.ValoreDouble
                Case "DI1_segnum"
                    DI1_segnum(dato.Indice(0)) = dato.ValoreInteger
                Case "DI1_segvis"
                    DI1_segvis(dato.Indice(0)) = dato.ValoreBoolean
                Case "DI1_segip1"
                    DI1_segip1(dato.Indice(0), dato.Indice(1)) = dato.ValoreInteger
                Case "DI1_segip2"
                    DI1_segip2(dato.Indice(0), dato.Indice(1)) = dato.ValoreInteger
                Case "DI1_segpbt"
                    DI1_segpbt(dato.Indice(0)) = dato.ValoreInteger
                Case "DI1_diamp"
                    DI1_diamp = dato.ValoreInteger
                Case "DI1_diamptern"
                    DI1_diamptern = dato.ValoreInteger
                Case "DI1_alttesto"
                    DI1_alttesto = dato.ValoreInteger
                Case "DI1_alttesto2"
                    DI1_alttesto2 = dato.ValoreInteger
                Case "DI1_alttesto3"
                    DI1_alttesto3 = dato.ValoreInteger

                Case "funatt_dg"
                    funatt_dg = dato.ValoreInteger

                Case "val1_txt"
                    val1_txt = dato.Valore
                Case "val2_txt"
                    val2_txt = dato.Valore
                Case "val3_txt"
                    val3_txt = dato.Valore
                Case "val1_num"
                    val1_num = dato.ValoreDouble
                Case "val2_num"
                    val2_num = dato.ValoreDouble
                Case "val3_num"
                    val3_num = dato.ValoreDouble
            End Select
        Loop

        ' Closes the read session opened by IniziaLettura.
        AppApriFile.TerminaLettura()

    End Sub

End Module
