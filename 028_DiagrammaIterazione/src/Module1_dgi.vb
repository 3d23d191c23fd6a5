''' <summary>
''' Holds one interaction diagram in public module fields: groups of points, external load triples,
''' derived extents and a convex outline per group. It also reads and writes these fields as a
''' line-based record file. Main builds g_dp and opens Form1 only when AvvioProgramma returns True.
''' ApriFile fills the arrays, and CercaMassimiMinimi must then run before CercaPuntoVicino or
''' CercaPuntoTesto, because both scale their tolerances from the overall extents. CercaPuntiDoppi
''' must run before CalcolaContorni, since outline tracing skips flagged duplicates, and
''' CalcolaContorni traces every group before choosing label points, which compare each outline
''' against all the others.
''' </summary>
Module Module1_dgi
    ''' <summary>
    ''' Created once in Main; its TitoloProg and Release stamp the header written by SalvaFile, are
    ''' checked by ApriFile and title every message box.
    ''' </summary>
    Friend g_dp As MideVan.EstDatiProgramma

    ' dimensioni fissate
    Public Const DIM003 As Long = 20
    ''' <summary>
    ''' Inclusive upper bounds for the arrays below: DIM003 for group indices, DIM004 for point
    ''' indices, DIM005 for load entries, DIM006 for outline segments and the outline-tracing loop,
    ''' DIM007 for the val*ter arrays; each array therefore has one slot more than the constant.
    ''' </summary>
    Public Const DIM004 As Long = 100000
    Public Const DIM005 As Long = 50
    Public Const DIM006 As Long = 1000
    Public Const DIM007 As Long = 100


    'variabili PRIVATE di tipo DIAGRAMMA
    Public DI1_dessez As String
    Public DI1_tipsez As String
    ''' <summary>
    ''' Groups in use occupy indices 0 to DI1_numgru-1 in every per-group array.
    ''' </summary>
    Public DI1_numgru As Integer
    Public DI1_desgru(DIM003) As String
    ''' <summary>
    ''' Points of group g occupy columns 0 to DI1_numpgr(g)-1 of the point arrays; loops throughout
    ''' the module trust this count.
    ''' </summary>
    Public DI1_numpgr(DIM003) As Integer
    ''' <summary>
    ''' Indexed (group, point); each of these arrays has 21 × 100001 = 2,100,021 elements, allocated
    ''' when the module is first used.
    ''' </summary>
    Public DI1_ascpun(DIM003, DIM004) As Double
    Public DI1_ordpun(DIM003, DIM004) As Double
    Public DI1_infpun(DIM003, DIM004) As String
    Public DI1_numTern As Integer
    Public DI1_val1ter(DIM007) As Double
    Public DI1_val2ter(DIM007) As Double
    Public DI1_val3ter(DIM007) As Double
    Public DI1_numsol As Integer
    ''' <summary>
    ''' The three load arrays are parallel, using entries 0 to DI1_numsol-1; CercaMassimiMinimi
    ''' reduces them to the _min/_max fields.
    ''' </summary>
    Public DI1_mzsoll(DIM005) As Double
    Public DI1_mysoll(DIM005) As Double
    Public DI1_nsoll(DIM005) As Double
    'massimi e minimi
    Public DI1_ascpun_minmin As Double
    Public DI1_ascpun_maxmax As Double
    Public DI1_ordpun_minmin As Double
    Public DI1_ordpun_maxmax As Double
    ''' <summary>
    ''' Per-group extents; a group with no points gets all zeros.
    ''' </summary>
    Public DI1_ascpun_min(DIM003) As Double
    Public DI1_ascpun_max(DIM003) As Double
    Public DI1_ordpun_min(DIM003) As Double
    Public DI1_ordpun_max(DIM003) As Double
    Public DI1_mzsoll_min As Double
    Public DI1_mzsoll_max As Double
    Public DI1_mysoll_min As Double
    Public DI1_mysoll_max As Double
    Public DI1_nsoll_min As Double
    Public DI1_nsoll_max As Double
    'indicazione diametro barre longitudinali
    Public DI1_diamp As Integer
    Public DI1_diamptern As Integer
    Public DI1_alttesto As Integer
    'contorni aggregato
    Public DI1_segnum(DIM003) As Integer
    Public DI1_segvis(DIM003) As Boolean
    ''' <summary>
    ''' Segment k of group g runs from point DI1_segip1(g,k) to point DI1_segip2(g,k); both are
    ''' point indices into the same group's columns.
    ''' </summary>
    Public DI1_segip1(DIM003, DIM006) As Integer
    Public DI1_segip2(DIM003, DIM006) As Integer
    ''' <summary>
    ''' Point index chosen by CercaPuntoTesto as the anchor for each group's text.
    ''' </summary>
    Public DI1_segpbt(DIM003) As Integer
    ''' <summary>
    ''' True marks a point that repeats an earlier point of the same group within 0.001; set by
    ''' CercaPuntiDoppi, read by the outline search.
    ''' </summary>
    Public DI1_PDoppi(DIM003, DIM004) As Boolean
    'altezza caratteri
    Public DI1_alttesto2 As Integer
    Public DI1_alttesto3 As Integer
    'variabili di interfaccia form di input terna
    Public funatt_dg As Integer
    Public val1_txt As String
    Public val2_txt As String
    Public val3_txt As String
    Public val1_num As Double
    Public val2_num As Double
    Public val3_num As Double

    Public dg_filenome As String

    Sub Main()

        Dim ult As MideVan03.Chiave.IndiceModulo() = {MideVan03.Chiave.IndiceModulo.Omnia}

        g_dp = New MideVan.EstDatiProgramma(
                    "",
            MideVan.Est.LivelloProtezione.Cliente,
            "IS DiagInt",
            "dg",
            "dgi",
            "15",
            ult,
            "0001")

        ' When the startup check fails, nothing else runs, not even visual styles, and no form
        ' opens.
        If g_dp.AvvioProgramma = False Then Exit Sub

        ' Visual styles must be enabled before the first form is created for controls to pick them
        ' up.
        System.Windows.Forms.Application.EnableVisualStyles()
        Dim f As New Form1()
        System.Windows.Forms.Application.Run(f)
    End Sub

    ''' <summary>
    ''' Rounds a positive interval to a multiple of trecifre in units of the third significant
    ''' digit, keeping the decimal exponent; ritorno reports 1 on success, 0 when the input is
    ''' rejected and returned unchanged. Example: 0.0347 with trecifre 50 gives "3.47E-02", y = 347,
    ''' k = Round(6.94) = 7, y = 3.5, then "3.5E-02" = 0.035.
    ''' </summary>
    Public Function arrotondaintervallo_(ByVal intervallo As Double, ByVal trecifre As Integer, ByRef ritorno As Integer, Optional ByVal solopiugrande As Integer = 0) As Double

        Dim es As String
        Dim pp As Integer
        Dim k As Integer
        Dim y As Double
        ritorno = 1

        arrotondaintervallo_ = intervallo

        ' Non-positive intervals and step sizes outside 1..1000 are rejected before any
        ' formatting.
        If trecifre < 1 Or trecifre > 1000 Or intervallo <= 0 Then
            ritorno = 0
            Exit Function
        End If
        'converte in notazione scientifica
        es = intervallo.ToString("0.00E+00", Globalization.CultureInfo.InvariantCulture)
        'e' il formato della notaz scientifica?
        pp = InStr(LCase(es), "e", CompareMethod.Binary)
        ' For a positive value this format has one digit, a point and two decimals before "E", so
        ' "E" sits at position 5; anything else aborts with ritorno = 0.
        If pp <> 5 Then
            ritorno = 0
            Exit Function
        End If
        'riconverte in numero
        y = Val(Microsoft.VisualBasic.Left(es, pp - 1)) * 100
        'arrotonda per eccesso se solo piu' grande lo richiede
        If solopiugrande = 0 Then
            ' Math.Round rounds halves to even by default, so 6.5 becomes 6; when solopiugrande is
            ' non-zero, adding 0.499999 turns this into a ceiling, e.g. 320/50 = 6.4 becomes 7
            ' instead of 6, giving 0.035 rather than 0.030 for input 0.032.
            k = Math.Round(y / trecifre, 0) 'standard
        Else
            k = Math.Round(y / trecifre + 0.499999, 0)
        End If
        ' Forces at least one step so the result is never zero, e.g. y = 100 with trecifre = 500
        ' gives Round(0.2) = 0, raised to 1, giving mantissa 5.
        If k = 0 Then k = 1
        ' The new mantissa is written with the invariant culture and joined to the original
        ' exponent text (from "E" onward), and Val reads it back, since Val accepts only "." and
        ' understands the exponent.
        y = k * trecifre / 100
        'converte di nuovo in stringa e sostituisce approssimazione
        es = y.ToString(Globalization.CultureInfo.InvariantCulture) & Microsoft.VisualBasic.Right(es, Len(es) - (pp - 1))
        'riconverte in numero
        y = Val(es)
        'esce con il risultato nella variabile di funzione
        arrotondaintervallo_ = y

    End Function

    'apre il file e ne fa la lettura
    Public Sub ApriFile(ByVal nomefile As String)

        ' Loads a diagram file into the DI1_ fields. Arrays are not reset first, so entries absent
        ' from the file keep their earlier values; any error shows a message box and leaves the
        ' fields as loaded so far.
        Dim buffer As String = String.Empty
        Dim vetcod(10) As Integer
        Dim vetdat As String = String.Empty
        Dim ver As String = String.Empty
        Dim fr As System.IO.StreamReader
        Dim relfile As String = String.Empty

        'apre il file: prima tenta in lettura
        Try
            ' If the file cannot be opened the method exits at once and no field is touched.
            fr = System.IO.File.OpenText(nomefile)
        Catch e As Exception
            System.Windows.Forms.MessageBox.Show("Impossibile aprire il file: " & e.Message, g_dp.TitoloProg, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End Try

        Try

            'carica dati generali del diagramma
            'legge la prima riga e controlla la cvorrettezza della versione
            buffer = fr.ReadLine

            'legge la versione del file
            If Not MideVan03.FunzioniBanali.VersioneFileDati(buffer _
            , ver _
            , relfile) _
            Then
                System.Windows.Forms.MessageBox.Show("Impossibile aprire il file: versione non riconosciuta", g_dp.TitoloProg, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                fr.Close()
                Exit Sub
            End If

            ' The header must carry this program's title, and its release must not be numerically
            ' greater than the running one; older or equal releases load.
            If ver <> g_dp.TitoloProg Or Double.Parse(relfile) > Double.Parse(g_dp.Release) Then
                System.Windows.Forms.MessageBox.Show("Impossibile aprire il file: versione non compatibile", g_dp.TitoloProg, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                fr.Close()
                Exit Sub
            End If

            ' Reads to end of file; each line is tried against the keys in order, the first match
            ' wins and lines with no known key are skipped.
            While fr.Peek <> -1

                buffer = fr.ReadLine
                ' On a match RecordFileDati fills vetdat with the value and vetcod with the
                ' numeric indices following the key, as written by SalvaFile, e.g. "Ascissa_Punto
                ' 2 5" gives vetcod(0) = 2, vetcod(1) = 5.
                If MideVan03.FunzioniBanali.RecordFileDati(buffer, "Descrizione_Sezione", vetdat, vetcod) Then

                    DI1_dessez = vetdat

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Tipo_Diagramma", vetdat, vetcod) Then

                    DI1_tipsez = vetdat

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Numero_Gruppi", vetdat, vetcod) Then

                    ' Numbers are parsed with the current culture, the same culture SalvaFile uses
                    ' when it writes them with ToString.
                    DI1_numgru = Integer.Parse(vetdat)

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Descrizione_Gruppo", vetdat, vetcod) Then

                    ' The group index is taken from the file as is, so it must fall within
                    ' 0..DIM003.
                    DI1_desgru(vetcod(0)) = vetdat

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Numero_Punti", vetdat, vetcod) Then

                    DI1_numpgr(vetcod(0)) = Integer.Parse(vetdat)

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Ascissa_Punto", vetdat, vetcod) Then

                    DI1_ascpun(vetcod(0), vetcod(1)) = Double.Parse(vetdat)

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Ordinata_Punto", vetdat, vetcod) Then

                    DI1_ordpun(vetcod(0), vetcod(1)) = Double.Parse(vetdat)

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Info_Punto", vetdat, vetcod) Then

                    DI1_infpun(vetcod(0), vetcod(1)) = vetdat

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Numero_Sollecitazioni_Esterne", vetdat, vetcod) Then

                    DI1_numsol = Integer.Parse(vetdat)

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "Mz_Sollecitazione", vetdat, vetcod) Then

                    DI1_mzsoll(vetcod(0)) = Double.Parse(vetdat)

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "My_Sollecitazione", vetdat, vetcod) Then

                    DI1_mysoll(vetcod(0)) = Double.Parse(vetdat)

                ElseIf MideVan03.FunzioniBanali.RecordFileDati(buffer, "N_Sollecitazione", vetdat, vetcod) Then

                    DI1_nsoll(vetcod(0)) = Double.Parse(vetdat)

                End If

            End While

        Catch ecc As Exception
            ' A parse or index error stops reading here; values read before the failing line stay
            ' in the arrays.
            System.Windows.Forms.MessageBox.Show("Impossibile aprire il file: " & ecc.Message, g_dp.TitoloProg, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        fr.Close()
    End Sub

    'salva il file dati versione 1
    Public Sub SalvaFile(ByVal nomefile As String)

        ' Writes the diagram in the record format ApriFile reads: a header line, then general
        ' data, per-group descriptions and counts, then abscissas, ordinates and point info group
        ' by group, then the loads.
        Dim ii As Integer
        Dim iii As Integer
        Dim fw As System.IO.StreamWriter

        'apre il file: prima tenta in scrittura
        Try
            ' CreateText replaces any existing file of the same name.
            fw = System.IO.File.CreateText(nomefile)
        Catch e As Exception
            System.Windows.Forms.MessageBox.Show("Impossibile salvare il file: " & e.Message, g_dp.TitoloProg, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End Try

        Try
            ' salva i dati su file
            fw.WriteLine(g_dp.TitoloProg & " - [RELEASE=" & Microsoft.VisualBasic.Trim(g_dp.Release) & "]")
            fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_dessez, "Descrizione_Sezione"))
            fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_tipsez, "Tipo_Diagramma"))
            fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_numgru.ToString, "Numero_Gruppi"))
            ' Only indices below DI1_numgru and DI1_numpgr are written, so stale array entries
            ' beyond the counts are never saved.
            For ii = 0 To DI1_numgru - 1
                fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_desgru(ii).ToString, String.Format("Descrizione_Gruppo {0}", ii)))
            Next
            For ii = 0 To DI1_numgru
                fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_numpgr(ii).ToString, String.Format("Numero_Punti {0}", ii)))
            Next
            For ii = 0 To DI1_numgru - 1
                For iii = 0 To DI1_numpgr(ii) - 1
                    fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_ascpun(ii, iii).ToString, String.Format("Ascissa_Punto {0} {1}", ii, iii)))
                Next
            Next
            For ii = 0 To DI1_numgru - 1
                For iii = 0 To DI1_numpgr(ii) - 1
                    fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_ordpun(ii, iii).ToString, String.Format("Ordinata_Punto {0} {1}", ii, iii)))
                Next
            Next
            For ii = 0 To DI1_numgru - 1
                For iii = 0 To DI1_numpgr(ii) - 1
                    fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_infpun(ii, iii).ToString, String.Format("Info_Punto {0} {1}", ii, iii)))
                Next
            Next
            For ii = 0 To DI1_numgru
                ' ApriFile reads only the value for this key and ignores its index, so each
                ' repeated line sets the same count.
                fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_numsol.ToString, String.Format("Numero_Sollecitazioni_Esterne {0}", ii)))
            Next
            For ii = 0 To DI1_numsol - 1
                fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_mzsoll(ii).ToString, String.Format("Mz_Sollecitazione {0}", ii)))
            Next
            For ii = 0 To DI1_numsol - 1
                fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_mysoll(ii).ToString, String.Format("My_Sollecitazione {0}", ii)))
            Next
            For ii = 0 To DI1_numsol - 1
                fw.WriteLine(MideVan03.FunzioniBanali.SalvaDatoFile(DI1_nsoll(ii).ToString, String.Format("N_Sollecitazione {0}", ii)))
            Next
        Catch ecc As Exception
            ' A write error shows a message and the stream is still closed, leaving a partial file
            ' on disk.
            System.Windows.Forms.MessageBox.Show("Impossibile salvare il file: " & ecc.Message, g_dp.TitoloProg, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        fw.Close()

    End Sub

    ''' <summary>
    ''' Recomputes the load extents, the per-group extents and the overall extents; it must follow
    ''' any change to the points or loads.
    ''' </summary>
    Public Sub CercaMassimiMinimi()

        Dim i As Integer
        Dim ii As Integer

        'determina valori max min di Mx, My, Ni
        If DI1_numsol <= 0 Then
            DI1_mzsoll_min = 0
            DI1_mzsoll_max = 0
            DI1_mysoll_min = 0
            DI1_mysoll_max = 0
            DI1_nsoll_min = 0
            DI1_nsoll_max = 0
        Else
            ' Seeding from entry 0 and scanning from 1 gives true extremes; with no loads all six
            ' values are zero.
            DI1_mzsoll_min = DI1_mzsoll(0)
            DI1_mzsoll_max = DI1_mzsoll(0)
            DI1_mysoll_min = DI1_mysoll(0)
            DI1_mysoll_max = DI1_mysoll(0)
            DI1_nsoll_min = DI1_nsoll(0)
            DI1_nsoll_max = DI1_nsoll(0)
        End If
        For i = 1 To DI1_numsol - 1
            If DI1_mzsoll(i) < DI1_mzsoll_min Then DI1_mzsoll_min = DI1_mzsoll(i)
            If DI1_mzsoll(i) > DI1_mzsoll_max Then DI1_mzsoll_max = DI1_mzsoll(i)
            If DI1_mysoll(i) < DI1_mysoll_min Then DI1_mysoll_min = DI1_mysoll(i)
            If DI1_mysoll(i) > DI1_mysoll_max Then DI1_mysoll_max = DI1_mysoll(i)
            If DI1_nsoll(i) < DI1_nsoll_min Then DI1_nsoll_min = DI1_nsoll(i)
            If DI1_nsoll(i) > DI1_nsoll_max Then DI1_nsoll_max = DI1_nsoll(i)
        Next

        For i = 0 To DI1_numgru - 1
            ' An empty group gets zero extents, and the scan loop below does not run for it.
            If DI1_numpgr(i) <= 0 Then
                DI1_ascpun_min(i) = 0
                DI1_ascpun_max(i) = 0
                DI1_ordpun_min(i) = 0
                DI1_ordpun_max(i) = 0
            Else
                DI1_ascpun_min(i) = DI1_ascpun(i, 0)
                DI1_ascpun_max(i) = DI1_ascpun(i, 0)
                DI1_ordpun_min(i) = DI1_ordpun(i, 0)
                DI1_ordpun_max(i) = DI1_ordpun(i, 0)
            End If
            For ii = 1 To DI1_numpgr(i) - 1
                If DI1_ascpun(i, ii) < DI1_ascpun_min(i) Then DI1_ascpun_min(i) = DI1_ascpun(i, ii)
                If DI1_ascpun(i, ii) > DI1_ascpun_max(i) Then DI1_ascpun_max(i) = DI1_ascpun(i, ii)
                If DI1_ordpun(i, ii) < DI1_ordpun_min(i) Then DI1_ordpun_min(i) = DI1_ordpun(i, ii)
                If DI1_ordpun(i, ii) > DI1_ordpun_max(i) Then DI1_ordpun_max(i) = DI1_ordpun(i, ii)
            Next
        Next
        'trova xmin ymin xmax ymax complessivi
        If DI1_numgru <= 0 Then
            DI1_ascpun_minmin = 0
            DI1_ascpun_maxmax = 0
            DI1_ordpun_minmin = 0
            DI1_ordpun_maxmax = 0
        Else
            ' The overall extents are seeded from the first non-empty group, so the zeros of empty
            ' groups cannot widen the range toward the origin.
            For i = 0 To DI1_numgru - 1
                If DI1_numpgr(i) > 0 Then
                    DI1_ascpun_minmin = DI1_ascpun_min(i)
                    DI1_ascpun_maxmax = DI1_ascpun_max(i)
                    DI1_ordpun_minmin = DI1_ordpun_min(i)
                    DI1_ordpun_maxmax = DI1_ordpun_max(i)
                    Exit For
                End If
            Next
        End If
        ' Only non-empty groups take part, e.g. group ranges 2..5 and -1..3 give an overall
        ' abscissa range of -1..5.
        For i = 0 To DI1_numgru - 1
            If DI1_numpgr(i) > 0 Then
                If DI1_ascpun_min(i) < DI1_ascpun_minmin Then DI1_ascpun_minmin = DI1_ascpun_min(i)
                If DI1_ascpun_max(i) > DI1_ascpun_maxmax Then DI1_ascpun_maxmax = DI1_ascpun_max(i)
                If DI1_ordpun_min(i) < DI1_ordpun_minmin Then DI1_ordpun_minmin = DI1_ordpun_min(i)
                If DI1_ordpun_max(i) > DI1_ordpun_maxmax Then DI1_ordpun_maxmax = DI1_ordpun_max(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns in igr and ipt the first point, scanning groups then points in index order, that
    ''' lies within a box around (asc, ord); both stay -1 when no point qualifies. It returns the
    ''' first hit, not the nearest.
    ''' </summary>
    Public Sub CercaPuntoVicino(ByVal asc As Double, ByVal ord As Double, ByRef igr As Integer, ByRef ipt As Integer)

        Dim i As Integer
        Dim o As Integer
        Dim dd As Double
        Dim da As Double
        Dim dor As Double
        Dim doo As Double

        ' Half-widths of the box are 1/200 of the overall range on each axis, e.g. abscissas from
        ' -100 to 100 give dd = 1; a zero range leaves only exact matches.
        dd = Math.Abs(DI1_ascpun_maxmax - DI1_ascpun_minmin) / 200
        da = Math.Abs(DI1_ordpun_maxmax - DI1_ordpun_minmin) / 200

        igr = -1
        ipt = -1

        For i = 0 To DI1_numgru - 1
            For o = 0 To DI1_numpgr(i) - 1

                dor = DI1_ascpun(i, o)
                doo = DI1_ordpun(i, o)

                ' Both ends of each interval are inclusive.
                If dor - dd <= asc And asc <= dor + dd And doo - da <= ord And ord <= doo + da Then

                    igr = i
                    ipt = o
                    Exit Sub

                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Picks a point on group ind's outline to anchor its text and returns that point's index.
    ''' Among segment start points whose scaled coordinates both clear the thresholds, it keeps the
    ''' one whose smallest squared distance to sample points of other groups' outlines is largest,
    ''' placing the text away from the other outlines.
    ''' </summary>
    Public Function CercaPuntoTesto(ByVal ind As Integer) As Integer

        Dim da As Double
        Dim dd As Double
        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer
        Dim dx1 As Double
        Dim dx2 As Double
        Dim dy1 As Double
        Dim dy2 As Double
        Dim soglia1 As Double
        Dim soglia2 As Double

        ' Thresholds are 1/64 of the overall range on each axis after multiplying by scasc and
        ' scord, e.g. a scaled range of 640 gives 10.
        soglia1 = Math.Abs(DI1_ascpun_maxmax * scasc - DI1_ascpun_minmin * scasc) / 64 'tollerance per la distanza
        soglia2 = Math.Abs(DI1_ordpun_maxmax * scord - DI1_ordpun_minmin * scord) / 64

        For i = 0 To DI1_segnum(ind) - 1

            dx1 = DI1_ascpun(ind, DI1_segip1(ind, i)) * scasc
            dy1 = DI1_ordpun(ind, DI1_segip1(ind, i)) * scord

            ' A candidate is used only when both scaled coordinates exceed the thresholds in
            ' magnitude; if no segment qualifies the result stays 0 and segment 0's start point is
            ' returned.
            If Math.Abs(dx1) > soglia1 And Math.Abs(dy1) > soglia2 Then 'colloca il testo solo se la coordinata non e' troppo piccola

                ' Starts at infinity so the first sample always wins; with a single group no
                ' sample exists and da stays infinite.
                da = System.Double.PositiveInfinity

                For ii = 0 To DI1_numgru - 1

                    ' The group's own outline is never compared with itself, otherwise every
                    ' candidate would be at distance zero from its own vertex.
                    If ii <> ind Then 'cerca la corda piu' vicina solo per contorni diversi
                        For iii = 0 To DI1_segnum(ii) - 1
                            'cerca tre punti medi
                            dx2 = DI1_ascpun(ii, DI1_segip1(ii, iii)) * scasc
                            dy2 = DI1_ordpun(ii, DI1_segip1(ii, iii)) * scord
                            da = Math.Min(da, (dx1 - dx2) ^ 2 + (dy1 - dy2) ^ 2)
                            dx2 = 0.25 * (DI1_ascpun(ii, DI1_segip1(ii, iii)) + DI1_ascpun(ii, DI1_segip2(ii, iii))) * scasc
                            dy2 = 0.25 * (DI1_ordpun(ii, DI1_segip1(ii, iii)) + DI1_ordpun(ii, DI1_segip2(ii, iii))) * scord
                            da = Math.Min(da, (dx1 - dx2) ^ 2 + (dy1 - dy2) ^ 2)
                            dx2 = 0.5 * (DI1_ascpun(ii, DI1_segip1(ii, iii)) + DI1_ascpun(ii, DI1_segip2(ii, iii))) * scasc
                            dy2 = 0.5 * (DI1_ordpun(ii, DI1_segip1(ii, iii)) + DI1_ordpun(ii, DI1_segip2(ii, iii))) * scord
                            da = Math.Min(da, (dx1 - dx2) ^ 2 + (dy1 - dy2) ^ 2)
                            dx2 = 0.75 * (DI1_ascpun(ii, DI1_segip1(ii, iii)) + DI1_ascpun(ii, DI1_segip2(ii, iii))) * scasc
                            dy2 = 0.75 * (DI1_ordpun(ii, DI1_segip1(ii, iii)) + DI1_ordpun(ii, DI1_segip2(ii, iii))) * scord
                            da = Math.Min(da, (dx1 - dx2) ^ 2 + (dy1 - dy2) ^ 2)
                        Next
                    End If

                Next

                'decide il piu' vicino
                If i = 0 Or da > dd Then
                    ' The first segment seeds the choice; later qualifying segments replace it
                    ' only when strictly farther from the other outlines.
                    CercaPuntoTesto = i
                    dd = da
                End If

            End If

        Next

        ' Converts the chosen segment index into the point index where that segment starts.
        CercaPuntoTesto = DI1_segip1(ind, CercaPuntoTesto)

    End Function

    ''' <summary>
    ''' Outlines of all groups are traced first, because each label choice measures distances to the
    ''' other groups' outlines.
    ''' </summary>
    Public Sub CalcolaContorni()

        Dim i As Integer

        For i = 0 To DI1_numgru - 1
            CalcolaContorno(i)
        Next

        For i = 0 To DI1_numgru - 1
            DI1_segpbt(i) = CercaPuntoTesto(i)
        Next

    End Sub

    ''' <summary>
    ''' Traces the outline of one group as a closed chain of convex hull edges and stores it as
    ''' segments, replacing any previous ones. It needs the duplicate flags from CercaPuntiDoppi.
    ''' </summary>
    Public Sub CalcolaContorno(ByVal igr As Integer)

        Dim asc0 As Double
        Dim i As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim nseg As Integer
        Dim punpun(DIM006) As Integer

        ' The start point is the non-duplicate point with the smallest abscissa, which always lies
        ' on the hull; ties keep the lower index, and point 0 is a valid seed because it can never
        ' be flagged.
        asc0 = DI1_ascpun(igr, 0)
        i1 = 0
        For i = 1 To DI1_numpgr(igr) - 1
            If DI1_PDoppi(igr, i) = False Then
                If asc0 > DI1_ascpun(igr, i) Then
                    asc0 = DI1_ascpun(igr, i)
                    i1 = i
                End If
            End If
        Next

        ' punpun holds the chain of visited point indices, and nseg counts them; punpun has
        ' DIM006+1 slots, so the closing entry punpun(nseg) always fits.
        nseg = 1
        punpun(0) = i1
        ' Each step asks for the next hull edge from the last point; the search excludes points
        ' already in the chain, including the start, so tracing ends when no unvisited hull point
        ' remains.
        For i = 0 To DIM006 - 1
            If CercaSegmentoContorno(igr, i1, i2, nseg, punpun) = 1 Then
                nseg = nseg + 1
                punpun(nseg - 1) = i2
                i1 = i2
            Else
                ' Closes the chain by repeating the start point after the last visited one.
                punpun(nseg) = punpun(0)
                Exit For
            End If
        Next
        If i >= 999 Then MsgBox("contorno non chiuso")

        'registra contorno 
        DI1_segnum(igr) = 0 'svuota segmenti gruppo
        ' Stores nseg segments, each from a chain entry to the next, the last one returning to the
        ' start.
        For i = 0 To nseg - 1
            AggiungiSegmento(igr, punpun(i), punpun(i + 1))
        Next
        DI1_segvis(igr) = True

    End Sub

    ''' <summary>
    ''' Looks for an edge from p1 whose line leaves all other non-duplicate points strictly on one
    ''' side, ignoring points exactly on the line, and skips points already listed in
    ''' punpun(0..npunti-1). Among such candidates it keeps the nearest in p2 and returns 1, or
    ''' returns 0 with p2 = -1.
    ''' </summary>
    Public Function CercaSegmentoContorno(ByVal igr As Integer, ByVal p1 As Integer, ByRef p2 As Integer, ByVal npunti As _
                                            Integer, ByRef punpun() As Integer) As Integer

        Dim i As Integer
        Dim j As Integer
        Dim ri As Boolean
        Dim dis As Double
        Dim p As Boolean
        Dim n As Boolean
        Dim g As Double
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim xt As Double
        Dim yt As Double

        CercaSegmentoContorno = 0
        x1 = DI1_ascpun(igr, p1)
        y1 = DI1_ordpun(igr, p1)

        p2 = -1
        For i = 0 To DI1_numpgr(igr) - 1
            ' Duplicates and p1 itself are never candidates.
            If i <> p1 And DI1_PDoppi(igr, i) = False Then
                ri = False
                ' Points already in the chain are excluded, which is what stops the walk at the
                ' start point.
                For j = 0 To npunti - 1
                    If i = punpun(j) Then
                        ri = True
                        Exit For
                    End If
                Next
                If ri = False Then

                    ri = False
                    p = False
                    n = False
                    x2 = DI1_ascpun(igr, i)
                    y2 = DI1_ordpun(igr, i)

                    ' The side test uses the same non-duplicate points, excluding the two ends of
                    ' the tested edge.
                    For j = 0 To DI1_numpgr(igr) - 1
                        If j <> i And j <> p1 And DI1_PDoppi(igr, j) = False Then
                            xt = DI1_ascpun(igr, j)
                            yt = DI1_ordpun(igr, j)

                            g = ProdottoVettoriale(x1, y1, x2, y2, xt, yt)
                            If g < 0 Then 'segno vero
                                n = True
                            ElseIf g > 0 Then 'segno falso
                                p = True 'non = 0 (retta esatta, aggiustiamo sinistra-destra)
                            End If

                            ' Once points appear on both sides the edge is rejected, so the scan
                            ' stops early.
                            If n = True And p = True Then Exit For

                        End If
                    Next

                    ' The edge qualifies when only one side holds points; with no third point at
                    ' all, e.g. a group of two distinct points, neither flag is set and no edge is
                    ' found.
                    If (n = True And p = False) Or (n = False And p = True) Then ' stesso segno tutti
                        If p2 = -1 Then
                            p2 = i
                            dis = DistanzaPunti(igr, p1, igr, p2)
                        Else
                            ' The nearest candidate wins, so collinear points along one hull edge
                            ' are visited in order instead of being skipped; equal distances keep
                            ' the lower index.
                            If dis > DistanzaPunti(igr, p1, igr, i) Then
                                p2 = i
                                dis = DistanzaPunti(igr, p1, igr, i)
                            End If
                        End If
                    End If
                End If
            End If
        Next

        If p2 >= 0 Then CercaSegmentoContorno = 1

    End Function

    ''' <summary>
    ''' Euclidean distance between two points, which may belong to different groups.
    ''' </summary>
    Public Function DistanzaPunti(ByVal g1 As Integer, ByVal p1 As Integer, ByVal g2 As Integer, ByVal p2 As Integer) As Double

        DistanzaPunti = Math.Sqrt((DI1_ascpun(g2, p2) - DI1_ascpun(g1, p1)) ^ 2 + (DI1_ordpun(g2, p2) - DI1_ordpun(g1, p1)) ^ 2)

    End Function

    ''' <summary>
    ''' Appends one segment at the next free slot of the group; the caller resets DI1_segnum first
    ''' when rebuilding.
    ''' </summary>
    Public Sub AggiungiSegmento(ByVal igr As Integer, ByVal ipt1 As Integer, ByVal ipt2 As Integer)

        DI1_segnum(igr) = DI1_segnum(igr) + 1
        DI1_segip1(igr, DI1_segnum(igr) - 1) = ipt1
        DI1_segip2(igr, DI1_segnum(igr) - 1) = ipt2

    End Sub

    ''' <summary>
    ''' Z component of (P2-P1) × (Pt-P1): positive when Pt is to the left of the direction P1→P2,
    ''' negative when to the right, zero when collinear. Example: P1 = (0,0), P2 = (1,0), Pt = (0,1)
    ''' gives 1·1 - 0·0 = 1.
    ''' </summary>
    Public Function ProdottoVettoriale(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal xt As Double, ByVal yt As Double) As Double

        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double

        a = x2 - x1
        b = y2 - y1
        c = xt - x1
        d = yt - y1

        ProdottoVettoriale = a * d - b * c

    End Function

    ''' <summary>
    ''' Flags repeated points in each group so later processing sees each position once; the
    ''' earliest index at a position stays unflagged.
    ''' </summary>
    Public Sub CercaPuntiDoppi()

        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer

        For i = 0 To DI1_numgru - 1
            For ii = 0 To DI1_numpgr(i) - 1
                DI1_PDoppi(i, ii) = False
            Next
            ' Already flagged points are not used as references, so each cluster is flagged from
            ' its first member only.
            For ii = 0 To DI1_numpgr(i) - 2
                If DI1_PDoppi(i, ii) = False Then
                    For iii = ii + 1 To DI1_numpgr(i) - 1
                        If DI1_PDoppi(i, iii) = False Then
                            ' Both coordinates must differ by less than 0.001, e.g. points 2 and 5
                            ' at (1.0, 2.0) and (1.0004, 2.0) flag point 5 only.
                            If Math.Abs(DI1_ascpun(i, ii) - DI1_ascpun(i, iii)) < 0.001 And _
                                Math.Abs(DI1_ordpun(i, ii) - DI1_ordpun(i, iii)) < 0.001 Then
                                DI1_PDoppi(i, iii) = True
                            End If
                        End If
                    Next
                End If
            Next
        Next

    End Sub

End Module
