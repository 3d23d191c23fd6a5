' Redistributes beam-end moments into the pillar bars that meet them, for an X case and a Y case
' found by their descriptions, and writes the results back. Main starts once from the timer and
' loads the structure, the orientations and two copies of each case's forces. The plain sets
' (ClSollAsteX/Y) are only read; the Ger sets are overwritten and then saved by AggAst. For each
' pillar, Main walks its bars in order and sums, at each node, the moments of the connected beams
' read from their .trc files (CercaAste, DeterminaTRC, LeggiMomResTrave, CalcolaMomenti). It then
' splits that sum between the two pillar bars meeting there (DividiMomentoSopraSotto) and
' re-interpolates each touched bar (RaccordaMomenti). A failure to read a load case or its forces,
' or to save them, ends the process through End after a message box.
Imports System.IO
Imports p_gest
Imports p_leggi3D

Public Class FormPri

    ''' <summary>
    ''' Upper bound of the connected-bar arrays built in Main, so CercaAste can record at most 21
    ''' bars (indices 0 to 20) at one node.
    ''' </summary>
    Private Const NMAXASTECONF As Integer = 20

    ''' <summary>
    ''' Structure tables (bars, nodes, points, pillars and beams), loaded once in Main from
    ''' struttur.str and read by every lookup helper below.
    ''' </summary>
    Private ClLegStr As New LegStr
    ''' <summary>
    ''' Orientation table; Orientamento_ indexes angolo_ori through each bar's m3d_punori entry.
    ''' </summary>
    Private ClLegOri As New LegOri
    
    ''' <summary>
    ''' Force sets for the X and Y cases as read from disk and never written, so every split in
    ''' DividiMomentoSopraSotto and every sign test in CalcolaMomenti sees the values from before
    ''' any change.
    ''' </summary>
    Private ClSollAsteX As New LegAst
    Private ClSollAsteY As New LegAst
    ''' <summary>
    ''' Second copies of the same two cases, which DividiMomentoSopraSotto and RaccordaMomenti
    ''' overwrite and which AggAst saves at the end of Main.
    ''' </summary>
    Private ClSollAsteXGer As New LegAst
    Private ClSollAsteYGer As New LegAst

    ''' <summary>
    ''' Load-case table, reloaded by each TrovaCasi call.
    ''' </summary>
    Private ClCasiCar As New LegCas

    ''' <summary>
    ''' Factor that multiplies every beam moment summed in CalcolaMomenti. Main sets it from the
    ''' "duttilita" record: 1.1 for class 0 (also when the record is absent) and 1.3 for class 1.
    ''' </summary>
    Private coeffSovr As Double

    ''' <summary>
    ''' Only centres the form and starts Timer1; the real work runs from Timer1_Tick, so the form is
    ''' already on screen when Main begins.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        Timer1.Start()
    End Sub


    ''' <summary>
    ''' End stops the whole process at once, even while Main is still running, because Main pumps
    ''' events through DoEvents. Main relabels this button "Ok" when it finishes or when it cannot
    ''' read the structure.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        End
    End Sub

    ''' <summary>
    ''' Runs the whole job once on the UI thread. Structure and orientations must be loaded before
    ''' LeggiBIN and before any lookup helper. For each bar, the end node must be split before
    ''' RaccordaMomenti runs, because the interpolation uses the two end values already written into
    ''' the Ger sets.
    ''' </summary>
    Private Sub Main()

        Dim command As String

        Dim classeDutt As Integer = 0
        Dim memb As Integer
        Dim edit As String = ""
        Dim ccd As Integer

        ' Raw command line, passed to ge3_DefinisciCartelleDefault. That call sets the working
        ' folder (ge2_dir.dirlav) used by every file read below and reports success as ccd = 1.
        command = Microsoft.VisualBasic.Command()

        gest.Gestionale.ge3_DefinisciGenerali("Progetto pilastri con gerarchia", "PPG", "")
        gest.Gestionale.ge3_DefinisciCartelleDefault(command, ccd)

        Dim iast, iasteCT As Integer
        Dim nastecong As Integer
        Dim nomiAsteCong(NMAXASTECONF) As Integer
        Dim iniInfc, iniSupp As Boolean
        Dim nodoIni, nodoFin As Integer

        ' Per-entry accumulators of summed beam moments, indices 0 to 128, so nroses of the force
        ' sets must not exceed 129. The "sovr" pair serves a pillar's first node and the other
        ' pair serves each bar's end node. momTrave holds the two beam-end values returned by
        ' LeggiMomResTrave.
        Dim momXdoml(128), momXsovrdoml(128), momYdoml(128), momYsovrdoml(128), momTrave(1) As Double

        ' Parallel to nomiAsteCong: True where the node is the first point of that connected bar.
        Dim nodoIniConf(NMAXASTECONF) As Boolean

        Dim nasteCTrL As Integer
        Dim nomeFTrC As String = ""

        Dim Ok As Boolean

        ' Any ccd other than 1 stops here, before the structure is read.
        If Not (ccd = 1) Then
            MsgBox("Errore nella lettura della struttura. Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            Annulla.Text = "Ok"
            Exit Sub
        End If


        ' Fills ClLegStr from struttur.str in the working folder; every bar, node, pillar and beam
        ' lookup depends on it.
        ClLegStr.legstr(gest.Gestionale.ge2_dir.dirlav, "struttur.str", 1, 1, 0)
        ClLegOri.legori(gest.Gestionale.ge2_dir.dirlav, 1)

        ' Reads the "duttilita" record from parametrilavoro; when Ok is False, classeDutt stays 0
        ' and the 1.1 factor applies.
        Call VarBan.VarieBanali.recordSeccoDaFile(gest.Gestionale.ge2_dir.dirlav & "\parametrilavoro", edit, "duttilita", Ok, 1)

        If Ok Then
            classeDutt = CInt(Val(edit))
        End If

        If classeDutt = 0 Then
            coeffSovr = 1.1
        ElseIf (classeDutt = 1) Then
            coeffSovr = 1.3
        End If

        gammaR_c.Text = coeffSovr

        Dim anguloAstaPil As Double

        ' Loads the four force sets and ends the process if a case is missing or unreadable, so
        ' the loop below can assume all four are filled.
        LeggiBIN()

        ' Pillars are processed one at a time; each has m3d_pilnra bars, whose names
        ' NomeAstaDaPil_ takes from m3d_conast in order.
        For memb = 0 To ClLegStr.m3d_pilnro - 1

            Me.LabelNum.Text = (memb + 1).ToString & " / " + ClLegStr.m3d_pilnro.ToString
            Me.LabelDescrPil.Text = ClLegStr.m3d_pildes(memb)
            ' Lets the labels repaint and the Annulla button respond, since this loop runs on the
            ' UI thread.
            Windows.Forms.Application.DoEvents()

            ' Only nodoIni is used here. It is the node where the pillar's first bar begins, and
            ' the bar loop below handles only end nodes.
            CercaNomeNodi(NomeAstaDaPil_(memb, 0), nodoIni, nodoFin)

            anguloAstaPil = Orientamento_(NomeAstaDaPil_(memb, 0))

            ' Nodes for which NodoInclusoGer_ gives False are skipped and keep their moments.
            ' Setting iniInfc here makes the first pass of the bar loop copy True into iniSupp.
            If NodoInclusoGer_(nodoIni) Then
                iniSupp = True
                iniInfc = True

                ' Lists the other bars meeting the node and, for each, whether the node is its
                ' first point; that flag picks which end of the beam LeggiMomResTrave reads.
                CercaAste(nodoIni, NomeAstaDaPil_(memb, 0), nastecong, nomiAsteCong, nodoIniConf)

                ' The accumulators are reused for every node, so they must be zeroed before
                ' summing.
                Call AzzeraMomenti(momXsovrdoml, momYsovrdoml)

                For iasteCT = 0 To nastecong - 1

                    ' Finds the beam holding the connected bar, the bar's index inside that beam
                    ' and the beam's .trc file. A bar found in no beam, or a beam with no matching
                    ' file, gives an empty name and adds nothing.
                    Call DeterminaTRC(nomiAsteCong(iasteCT), nasteCTrL, nomeFTrC)

                    If Not (nomeFTrC = "") Then
                        LeggiMomResTrave(nomeFTrC, nasteCTrL, nodoIniConf(iasteCT), momTrave)
                        ' "INI" makes CalcolaMomenti test the sign at the pillar bar's first
                        ' point.
                        CalcolaMomenti(NomeAstaDaPil_(memb, 0), nomiAsteCong(iasteCT), momTrave, "INI", momXsovrdoml, momYsovrdoml)
                    End If
                Next
                ' Bar 0 has no earlier bar in the pillar, so this call returns at
                ' DividiMomentoSopraSotto's guard without writing any moment.
                Call DividiMomentoSopraSotto(memb, 0, "INI", anguloAstaPil, momXsovrdoml, momYsovrdoml)

            End If

            ' Each bar's end node is also the next bar's start, so one split per bar covers every
            ' inner node of the pillar.
            For iast = 0 To ClLegStr.m3d_pilnra(memb) - 1

                ' iniSupp takes the flag left by the previous node, so it tells whether this bar's
                ' start node was split.
                iniSupp = iniInfc

                CercaNomeNodi(NomeAstaDaPil_(memb, iast), nodoIni, nodoFin)

                anguloAstaPil = Orientamento_(NomeAstaDaPil_(memb, iast))

                ' Split at this bar's end node, which is shared with the next bar's first point.
                If NodoInclusoGer_(nodoFin) Then
                    iniInfc = True

                    CercaAste(nodoFin, NomeAstaDaPil_(memb, iast), nastecong, nomiAsteCong, nodoIniConf)

                    ' Cleared before each end node so sums from the previous node do not carry
                    ' over.
                    Call AzzeraMomenti(momXdoml, momYdoml)

                    For iasteCT = 0 To nastecong - 1

                        Call DeterminaTRC(nomiAsteCong(iasteCT), nasteCTrL, nomeFTrC)

                        If Not (nomeFTrC = "") Then
                            LeggiMomResTrave(nomeFTrC, nasteCTrL, nodoIniConf(iasteCT), momTrave)
                            ' "FIN" makes CalcolaMomenti test the sign at the pillar bar's last
                            ' point.
                            CalcolaMomenti(NomeAstaDaPil_(memb, iast), nomiAsteCong(iasteCT), momTrave, "FIN", momXdoml, momYdoml)
                        End If
                    Next

                    ' Writes the split values into this bar's last point and the next bar's first
                    ' point in the Ger sets. At the pillar's last bar there is no next bar, and
                    ' the call returns without writing.
                    Call DividiMomentoSopraSotto(memb, iast, "FIN", anguloAstaPil, momXdoml, momYdoml)

                Else
                    ' Cleared so the next bar's iniSupp records that its start node was not split.
                    iniInfc = False
                End If

                ' A bar is re-interpolated when either end was split; a bar with neither end
                ' touched keeps its inner values. This runs after the end-node split, so both of
                ' this bar's end values are final.
                If iniSupp Or iniInfc Then
                    Call RaccordaMomenti(NomeAstaDaPil_(memb, iast), anguloAstaPil)
                End If

            Next

        Next

        LabelNum.Text = ""
        LabelDescr.Text = "Aggiornamento sollecitazioni caso sisma X"
        Windows.Forms.Application.DoEvents()
        ' Saves the modified X set; ccd = 0 means the save failed, and the process ends.
        ClSollAsteXGer.AggAst(ccd)
        If ccd = 0 Then
            MsgBox("Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            End
        End If

        LabelDescr.Text = "Aggiornamento sollecitazioni caso sisma Y"
        Windows.Forms.Application.DoEvents()
        ClSollAsteYGer.AggAst(ccd)
        If ccd = 0 Then
            MsgBox("Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            End
        End If

        LabelDescr.Text = "Operazioni completate"
        Windows.Forms.Application.DoEvents()

        Annulla.Text = "Ok"

    End Sub

    Private Function NodoInclusoGer_(ByVal nomeNodo As Integer) As Boolean

        Dim n, npunni As Integer
        Dim nodof(npunni) As Integer

        NodoInclusoGer_ = True

        For n = 0 To npunni - 1
            If nodof(n) = nomeNodo Then
                NodoInclusoGer_ = False
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Zeroes every element of both arrays up to each array's own upper bound, so arrays of
    ''' different lengths are handled.
    ''' </summary>
    Private Sub AzzeraMomenti(ByRef momX() As Double, ByRef momY() As Double)

        Dim iast As Integer

        For iast = 0 To momX.GetUpperBound(0)
            momX(iast) = 0
        Next

        For iast = 0 To momY.GetUpperBound(0)
            momY(iast) = 0
        Next

    End Sub

    ''' <summary>
    ''' Returns the name of bar number asta (0-based) of pillar memb; m3d_pilppa gives where that
    ''' pillar's bars start in m3d_conast. Example: pilppa = 10 and asta = 2 read m3d_conast(12).
    ''' </summary>
    Private Function NomeAstaDaPil_(ByVal memb As Integer, ByVal asta As Integer) As Integer

        NomeAstaDaPil_ = ClLegStr.m3d_conast(ClLegStr.m3d_pilppa(memb) + asta)

    End Function

    ''' <summary>
    ''' Same scheme for beams, with m3d_trvppa as the start offset; DeterminaTRC uses it to search
    ''' each beam's bars.
    ''' </summary>
    Private Function NomeAstaDaTra_(ByVal memb As Integer, ByVal asta As Integer) As Integer

        NomeAstaDaTra_ = ClLegStr.m3d_conast(ClLegStr.m3d_trvppa(memb) + asta)

    End Function

    ''' <summary>
    ''' Resolves a bar name to the names of its two end nodes. The bar's punco1 and punco2 are point
    ''' indices, and the node table maps each point (m3d_punnod) to a node name. Both outputs start
    ''' at -1 and stay there if the bar or a point is not found.
    ''' </summary>
    Private Sub CercaNomeNodi(ByVal nomeAsta As Integer, ByRef nodoI As Integer, ByRef nodoF As Integer)

        Dim iast, irig As Integer
        Dim astaTrovata As Boolean = False

        iast = 0
        nodoI = -1
        nodoF = -1

        ' Scans the bars until the name matches; the first match wins.
        Do While iast <= ClLegStr.m3d_nroast - 1 And astaTrovata = False

            If ClLegStr.m3d_nomast(iast) = nomeAsta Then

                astaTrovata = True

                For irig = 0 To ClLegStr.m3d_nronod - 1

                    ' Because of the ElseIf, when both ends share one point only nodoI is set, and
                    ' nodoF stays -1.
                    If (ClLegStr.m3d_punnod(irig) = ClLegStr.m3d_punco1(iast)) Then
                        nodoI = ClLegStr.m3d_nomnod(irig)
                    ElseIf (ClLegStr.m3d_punnod(irig) = ClLegStr.m3d_punco2(iast)) Then
                        nodoF = ClLegStr.m3d_nomnod(irig)
                    End If

                    ' Stops scanning nodes once both ends are known.
                    If nodoI >= 0 And nodoF >= 0 Then Exit For

                Next irig

            End If

            iast = iast + 1

        Loop

        ' Only shows a message box: the sub still returns, and Main continues with the -1 values.
        If nodoI < 0 Or nodoF < 0 Then
            MsgBox("Nodo iniziale o finale dell'asta " & nomeAsta & " non trovato. Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
        End If

    End Sub

    ''' <summary>
    ''' Lists every bar with a positive name, other than astaPil, that has an end at the node's
    ''' point. NodoIniConf is True when that end is punco1 (the bar starts at the node) and False
    ''' when it is punco2. The output arrays must hold every bar found, up to 21 as sized in Main.
    ''' An unknown node gives nAsteConf = 0.
    ''' </summary>
    Private Sub CercaAste(ByVal nodo As Integer, ByVal astaPil As Integer, ByRef nAsteConf As Integer, ByRef AsteConf() As Integer, ByRef NodoIniConf() As Boolean)

        Dim iconn, irig As Integer
        Dim nodoTrovato As Boolean = False

        nAsteConf = 0

        For irig = 0 To ClLegStr.m3d_nronod - 1

            If ClLegStr.m3d_nomnod(irig) = nodo Then

                nodoTrovato = True

                For iconn = 0 To ClLegStr.m3d_nroast - 1

                    ' Non-positive names are skipped, and the pillar bar itself is excluded so it
                    ' is not counted as a connected bar.
                    If ClLegStr.m3d_nomast(iconn) > 0 And Not (ClLegStr.m3d_nomast(iconn) = astaPil) Then

                        ' punco1 is tested first, so a bar with both ends at this point is
                        ' recorded once, as starting here.
                        If (ClLegStr.m3d_punnod(irig) = ClLegStr.m3d_punco1(iconn)) Then
                            nAsteConf += 1
                            AsteConf(nAsteConf - 1) = ClLegStr.m3d_nomast(iconn)
                            NodoIniConf(nAsteConf - 1) = True
                        ElseIf (ClLegStr.m3d_punnod(irig) = ClLegStr.m3d_punco2(iconn)) Then
                            nAsteConf += 1
                            AsteConf(nAsteConf - 1) = ClLegStr.m3d_nomast(iconn)
                            NodoIniConf(nAsteConf - 1) = False
                        End If

                    End If

                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Works in two steps. First it finds the beam whose bar list contains asta, giving the beam id
    ''' ntrc and the bar's 0-based index numAsta inside it. Then it searches the working folder's
    ''' *.trc files for the first whose [ID_ELEMENTO] line carries that id. nomeFile gets the full
    ''' path, or "" if either step fails. numAsta is left unchanged when no beam holds the bar.
    ''' </summary>
    Private Sub DeterminaTRC(ByVal asta As Integer, ByRef numAsta As Integer, ByRef nomeFile As String)

        Dim iTrv, iconn As Integer
        Dim nomeFileTmp As String
        Dim linea As String

        Dim fs As Stream
        Dim sr As StreamReader

        Dim ntrc As Integer = -1
        Dim astaTrovata As Boolean = False

        ' The first beam holding the bar wins; ntrc stays -1 if none does.
        For iTrv = 0 To ClLegStr.m3d_trvnro - 1
            For iconn = 0 To ClLegStr.m3d_trvnra(iTrv) - 1
                If NomeAstaDaTra_(iTrv, iconn) = asta Then
                    ntrc = ClLegStr.m3d_trvid(iTrv)
                    numAsta = iconn
                    Exit For
                End If
            Next
            ' The inner Exit For leaves only the bar loop; this test leaves the beam loop too.
            If ntrc >= 0 Then Exit For
        Next

        If ntrc >= 0 Then

            nomeFile = ""
            ' Dir with a pattern starts an enumeration that the argument-less Dir() below
            ' continues. It returns an empty string when no file is left, which VB compares equal
            ' to Nothing.
            nomeFileTmp = Dir(gest.Gestionale.ge2_dir.dirlav & "\*.trc")
            Do Until nomeFileTmp = Nothing Or astaTrovata

                sr = Nothing
                Try
                    fs = File.Open(gest.Gestionale.ge2_dir.dirlav & "\" & nomeFileTmp, FileMode.Open, FileAccess.Read, FileShare.Read)
                    'crea nuovo reader associato allo stream
                    sr = New StreamReader(fs)

                    ' Reading stops at the first matching line, so later files are not opened.
                    Do Until sr.EndOfStream Or astaTrovata
                        linea = sr.ReadLine()

                        ' Valore_ returns the first blank-delimited token of the line, and the id
                        ' is compared as text, so "7" matches only "7", not "07".
                        If InStr(linea.ToUpper, "[ID_ELEMENTO]") > 0 Then
                            If Valore_(linea) = ntrc.ToString Then
                                astaTrovata = True
                                nomeFile = gest.Gestionale.ge2_dir.dirlav & "\" & nomeFileTmp
                            End If
                        End If

                    Loop
                    sr.Close()

                Catch ex As Exception
                    If Not (sr Is Nothing) Then sr.Close()
                    MsgBox("Errore nella lettura della trave continua - file " & nomeFileTmp, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
                End Try

                nomeFileTmp = Dir()
            Loop

        Else
            nomeFile = ""
        End If

    End Sub

    ''' <summary>
    ''' Fills Mom(0) and Mom(1) with the two moments stored for bar asta at the beam end where the
    ''' node lies. nodoIni True reads the [GERMOMINI...] keys, False the [GERMOMFIN...] keys. Lines
    ''' are upper-cased, so tags match in any case. The closing "]" in "_AST n]" keeps bar 1 from
    ''' matching bar 11.
    ''' </summary>
    Private Sub LeggiMomResTrave(ByVal nomeFile As String, ByVal asta As Integer, ByVal nodoIni As Boolean, ByRef Mom() As Double)

        Dim linea As String

        Dim fs As Stream
        Dim sr As StreamReader

        Dim riconosciutoNeg As Boolean = False
        Dim riconosciutoPos As Boolean = False
        Dim i As Integer

        sr = Nothing
        Try
            fs = File.Open(nomeFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            sr = New StreamReader(fs)

            ' Both values start at zero, so a key missing from the file contributes nothing in
            ' CalcolaMomenti.
            For i = 0 To 1
                Mom(i) = 0
            Next

            ' Stops as soon as both keys for this bar and end have been read.
            Do Until sr.EndOfStream Or (riconosciutoNeg And riconosciutoPos)

                linea = sr.ReadLine.ToUpper

                If InStr(linea, "[GERMOM") > 0 Then
                    If InStr(linea, "_AST " & asta.ToString & "]") > 0 Then
                        ' The mapping swaps between ends: at the start, NEG goes to Mom(0) and POS
                        ' to Mom(1); at the end, NEG goes to Mom(1) and POS to Mom(0).
                        ' CalcolaMomenti uses Mom(0) in its adding branch and Mom(1) in its
                        ' subtracting branch.
                        If nodoIni Then
                            If InStr(linea, "[GERMOMININEG") > 0 Then
                                ' Double.Parse follows the current culture's number format; a
                                ' token it cannot parse throws and lands in the Catch.
                                Mom(0) = Double.Parse(Valore_(linea))
                                riconosciutoNeg = True
                            ElseIf InStr(linea, "[GERMOMINIPOS") > 0 Then
                                Mom(1) = Double.Parse(Valore_(linea))
                                riconosciutoPos = True
                            End If
                        Else
                            If InStr(linea, "[GERMOMFINNEG") > 0 Then
                                Mom(1) = Double.Parse(Valore_(linea))
                                riconosciutoNeg = True
                            ElseIf InStr(linea, "[GERMOMFINPOS") > 0 Then
                                Mom(0) = Double.Parse(Valore_(linea))
                                riconosciutoPos = True
                            End If
                        End If
                    End If
                End If

            Loop
            sr.Close()

        Catch ex As Exception
            If Not (sr Is Nothing) Then sr.Close()
            MsgBox("Errore nella lettura della trave continua - file " & nomeFile, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
        End Try

    End Sub

    ''' <summary>
    ''' Classifies a bar by its plan direction: 0 when astaVerticale_ is positive. Otherwise it
    ''' gives 1 when the X extent is at least the Y extent (ties go to 1) and 2 when Y is longer. A
    ''' name not in the table leaves the default 0. Example: ends at (0,0) and (3,4) give |dx| = 3
    ''' &lt; |dy| = 4, so 2.
    ''' </summary>
    Private Function AstaParallX_(ByVal Asta As Integer) As Integer

        Dim iastaB As Integer

        For iastaB = 0 To ClLegStr.m3d_nroast - 1

            If ClLegStr.m3d_nomast(iastaB) = Asta Then

                If ClLegStr.astaVerticale_(iastaB) <= 0 Then
                    If Math.Abs(ClLegStr.m3d_x(ClLegStr.m3d_punco2(iastaB)) - ClLegStr.m3d_x(ClLegStr.m3d_punco1(iastaB))) >= _
                        Math.Abs(ClLegStr.m3d_y(ClLegStr.m3d_punco2(iastaB)) - ClLegStr.m3d_y(ClLegStr.m3d_punco1(iastaB))) Then
                        AstaParallX_ = 1
                    Else
                        AstaParallX_ = 2
                    End If
                Else
                    AstaParallX_ = 0
                End If

                Exit For

            End If

        Next

    End Function

    ''' <summary>
    ''' Loads the X and Y cases into both the plain and the Ger force sets. TrovaCasi runs the same
    ''' search both times, so each pair starts from the same case; only the Ger copy is changed
    ''' later. A case number that is not positive, or a failed read, ends the process after a
    ''' message.
    ''' </summary>
    Private Sub LeggiBIN()

        Dim numCasoGerSismaX, numCasoGerSismaY, numCasoSismaX, numCasoSismaY As Integer
        Dim ccd As Integer

        TrovaCasi(numCasoSismaX, numCasoSismaY)

        If numCasoSismaX > 0 Then
            ClSollAsteX.LegAst(gest.Gestionale.ge2_dir.dirlav, 1, numCasoSismaX, ccd)
            If ccd = 0 Then
                MsgBox("Errore nella lettura delle sollecitazioni per il caso di carico " & numCasoSismaX & _
                       ". Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
                End
            End If
        Else
            MsgBox("Non trovato il caso di carico SLU con sisma X. Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            End
        End If

        If numCasoSismaY > 0 Then
            ClSollAsteY.LegAst(gest.Gestionale.ge2_dir.dirlav, 1, numCasoSismaY, ccd)
            If ccd = 0 Then
                MsgBox("Errore nella lettura delle sollecitazioni per il caso di carico " & numCasoSismaY & _
                       ". Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
                End
            End If
        Else
            MsgBox("Non trovato il caso di carico SLU con sisma Y. Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            End
        End If

        TrovaCasi(numCasoGerSismaX, numCasoGerSismaY)

        If numCasoGerSismaX > 0 Then
            ClSollAsteXGer.LegAst(gest.Gestionale.ge2_dir.dirlav, 1, numCasoGerSismaX, ccd)
            If ccd = 0 Then
                MsgBox("Errore nella lettura delle sollecitazioni per il caso di carico " & numCasoGerSismaX & _
                       ". Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
                End
            End If
        Else
            MsgBox("Non trovato il caso di carico di gerarchia con sisma X. Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            End
        End If

        If numCasoGerSismaY > 0 Then
            ClSollAsteYGer.LegAst(gest.Gestionale.ge2_dir.dirlav, 1, numCasoGerSismaY, ccd)
            If ccd = 0 Then
                MsgBox("Errore nella lettura delle sollecitazioni per il caso di carico " & numCasoGerSismaY & _
                       ". Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
                End
            End If
        Else
            MsgBox("Non trovato il caso di carico di gerarchia con sisma Y. Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            End
        End If

    End Sub

    ''' <summary>
    ''' Finds the numbers of the cases whose extra info contains "|TIPOVER=SLU_GER" and whose
    ''' description contains SISMAX or SISMAY, matched without regard to case. Both outputs start at
    ''' -1 and stay there when nothing matches.
    ''' </summary>
    Private Sub TrovaCasi(ByRef SismaX As Integer, ByRef SismaY As Integer)

        Dim iCarico As Integer
        Dim ErroreLetturaCarichi As Integer

        SismaX = -1
        SismaY = -1

        ' legcas reports failure with 0, and the process ends.
        ClCasiCar.legcas(gest.Gestionale.ge2_dir.dirlav, "", ErroreLetturaCarichi)
        If ErroreLetturaCarichi = 0 Then
            MsgBox("Errore nella lettura dei casi di carico. Non è possibile continuare", MsgBoxStyle.Critical, gest.Gestionale.ge2_TITOLOPROG)
            End
        End If

        For iCarico = 0 To ClCasiCar.nrocas_cas - 1

            ' The description is tested for SISMAX first, so a description holding both words
            ' counts only for X.
            If InStr(ClCasiCar.infagg_cas(iCarico).ToUpper, "|TIPOVER=SLU_GER") > 0 Then
                If InStr(ClCasiCar.descas_cas(iCarico).ToUpper, "SISMAX") > 0 Then
                    SismaX = ClCasiCar.nomcas_cas(iCarico)
                ElseIf InStr(ClCasiCar.descas_cas(iCarico).ToUpper, "SISMAY") > 0 Then
                    SismaY = ClCasiCar.nomcas_cas(iCarico)
                End If
            End If

            ' The scan stops once both are found; until then, a later matching case replaces an
            ' earlier one for the direction still missing.
            If SismaX > 0 And SismaY > 0 Then
                Exit For
            End If

        Next

    End Sub

    Private Sub ControllaVersoAsta(ByRef nodoI As Integer, ByRef nodoF As Integer)


    End Sub

    ''' <summary>
    ''' Snaps a bar's orientation angle to the nearest of 0, 90, 180 or 270 degrees. Mod keeps the
    ''' sign, so the angle is first brought into (-360, 360), and a negative result is then shifted
    ''' by 360 into [0, 360). At the boundaries, 45 and 315 go to 0, while 135 and 225 go to 180.
    ''' Examples: 100 gives 90; -30 becomes 330 and gives 0. A bar name not found returns 0.
    ''' </summary>
    Private Function Orientamento_(ByVal asta As Integer) As Double

        Dim iast As Integer
        Dim angolo As Double

        Orientamento_ = 0

        For iast = 0 To ClLegStr.m3d_nroast - 1
            If ClLegStr.m3d_nomast(iast) = asta Then
                angolo = ClLegOri.angolo_ori(ClLegStr.m3d_punori(iast))
                If angolo <= -360 Then
                    angolo = angolo Mod 360
                End If
                If angolo >= 360 Then
                    angolo = angolo Mod 360
                End If
                If angolo < 0 Then angolo = 360 + angolo
                If angolo > 45 And angolo < 135 Then
                    Orientamento_ = 90
                End If
                If angolo >= 135 And angolo <= 225 Then
                    Orientamento_ = 180
                End If
                If angolo > 225 And angolo < 315 Then
                    Orientamento_ = 270
                End If
                If angolo <= 45 Or angolo >= 315 Then
                    Orientamento_ = 0
                End If
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Adds one connected beam's end moments into the accumulators, for every entry i of the force
    ''' set. The beam's direction from AstaParallX_ picks the target: 1 uses the X case and momz, 2
    ''' uses the Y case and momy, and 0 adds nothing. At the pillar bar's start (point 0), a
    ''' positive moment adds |MomTr(0)| and anything else subtracts |MomTr(1)|. Example: coeffSovr
    ''' 1.3, positive momz and MomTr(0) = -120 add 156.
    ''' </summary>
    Private Sub CalcolaMomenti(ByVal astaPil As Integer, ByVal astaConf As Integer, ByVal MomTr() As Double, ByVal pos As String, ByRef MomRes_AsseX() As Double, ByRef MomRes_AsseY() As Double)

        Dim i As Integer
        Dim astaParall As Integer

        astaParall = AstaParallX_(astaConf)

        ' pos is compared with "INI" exactly; any other text, such as "FIN", takes the end branch.
        If pos = "INI" Then

            If astaParall = 1 Then
                For i = 0 To ClSollAsteX.nroses - 1
                    If ClSollAsteX.momz(ClSollAsteX.punPosSol_(astaPil, i, 0, 0)) > 0 Then
                        MomRes_AsseX(i) += Math.Abs(MomTr(0)) * coeffSovr
                    Else
                        MomRes_AsseX(i) -= Math.Abs(MomTr(1)) * coeffSovr
                    End If
                Next
            ElseIf astaParall = 2 Then
                For i = 0 To ClSollAsteY.nroses - 1
                    If ClSollAsteY.momy(ClSollAsteY.punPosSol_(astaPil, i, 0, 0)) > 0 Then
                        MomRes_AsseY(i) += Math.Abs(MomTr(0)) * coeffSovr
                    Else
                        MomRes_AsseY(i) -= Math.Abs(MomTr(1)) * coeffSovr
                    End If
                Next
            End If
        Else
            If astaParall = 1 Then
                For i = 0 To ClSollAsteX.nroses - 1
                    ' At the bar's last point the test is reversed (< 0 adds); as at the start, a
                    ' zero moment takes the subtracting branch.
                    If ClSollAsteX.momz(ClSollAsteX.punPosSol_(astaPil, i, ClSollAsteX.nropro - 1, 0)) < 0 Then
                        MomRes_AsseX(i) += Math.Abs(MomTr(0)) * coeffSovr
                    Else
                        MomRes_AsseX(i) -= Math.Abs(MomTr(1)) * coeffSovr
                    End If
                Next
            ElseIf astaParall = 2 Then
                For i = 0 To ClSollAsteY.nroses - 1
                    If ClSollAsteY.momy(ClSollAsteY.punPosSol_(astaPil, i, ClSollAsteY.nropro - 1, 0)) < 0 Then
                        MomRes_AsseY(i) += Math.Abs(MomTr(0)) * coeffSovr
                    Else
                        MomRes_AsseY(i) -= Math.Abs(MomTr(1)) * coeffSovr
                    End If
                Next
            End If
        End If

    End Sub

    Private Sub DividiMomentoSopraSottoOLD(ByVal pil As Integer, ByVal astaPil As Integer, _
                                           ByVal pos As String, ByVal ang As Double, _
                                           ByVal momRes_AsseX() As Double, ByVal momRes_AsseY() As Double)

        Dim perc As Double
        Dim nomeAstaPil As Integer = NomeAstaDaPil_(pil, astaPil)
        Dim nomeAstaPilSopra, nomeAstaPilSotto As Integer
        Dim nsez As Integer
        Dim m1, m2, mtot As Double

        If astaPil > 0 Then
            nomeAstaPilSopra = NomeAstaDaPil_(pil, astaPil - 1)
        Else
            nomeAstaPilSopra = 0
        End If

        If astaPil < ClLegStr.m3d_pilnra(pil) - 1 Then
            nomeAstaPilSotto = NomeAstaDaPil_(pil, astaPil + 1)
        Else
            nomeAstaPilSotto = 0
        End If

        If pos = "INI" Then

            If ang = 0 Or ang = 180 Then

                For nsez = 0 To ClSollAsteXGer.nroses - 1

                    mtot = ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m1 = ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteXGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseX(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseX(nsez)
                        m1 = 0
                    End If
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = mtot
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteXGer.nropro - 1, 0)) = m1

                Next
                For nsez = 0 To ClSollAsteYGer.nroses - 1

                    mtot = ClSollAsteYGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m1 = ClSollAsteYGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteYGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseY(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseY(nsez)
                        m1 = 0
                    End If
                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = mtot
                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteYGer.nropro - 1, 0)) = m1

                Next
            Else
                For nsez = 0 To ClSollAsteXGer.nroses - 1

                    mtot = ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m1 = ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteXGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseX(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseX(nsez)
                        m1 = 0
                    End If
                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = mtot
                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteXGer.nropro - 1, 0)) = m1

                Next
                For nsez = 0 To ClSollAsteYGer.nroses - 1

                    mtot = ClSollAsteYGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m1 = ClSollAsteYGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteYGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseY(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseY(nsez)
                        m1 = 0
                    End If
                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = mtot
                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteYGer.nropro - 1, 0)) = m1

                Next
            End If

        Else

            If ang = 0 Or ang = 180 Then
                For nsez = 0 To ClSollAsteXGer.nroses - 1

                    mtot = ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m1 = ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteXGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseX(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseX(nsez)
                        m1 = 0
                    End If
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = mtot
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteXGer.nropro - 1, 0)) = m1

                Next
                For nsez = 0 To ClSollAsteYGer.nroses - 1

                    mtot = ClSollAsteYGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m1 = ClSollAsteYGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteYGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseY(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseY(nsez)
                        m1 = 0
                    End If
                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = mtot
                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteYGer.nropro - 1, 0)) = m1

                Next
            Else
                For nsez = 0 To ClSollAsteXGer.nroses - 1

                    mtot = ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m1 = ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteXGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseX(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseX(nsez)
                        m1 = 0
                    End If
                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = mtot
                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteXGer.nropro - 1, 0)) = m1

                Next
                For nsez = 0 To ClSollAsteYGer.nroses - 1

                    mtot = ClSollAsteYGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m1 = ClSollAsteYGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteYGer.nropro - 1, 0))

                    If (Math.Abs(m1) > 0) Then
                        perc = mtot / m1
                        m2 = momRes_AsseY(nsez)
                        mtot = perc * m2 / (perc - 1)
                        m1 = m2 / (perc - 1)
                    Else
                        mtot = momRes_AsseY(nsez)
                        m1 = 0
                    End If
                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = mtot
                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteYGer.nropro - 1, 0)) = m1

                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Splits the summed beam moment R (momRes) at one node between the two pillar bars meeting
    ''' there, and writes the results into the Ger sets. At "INI", m1 is the current bar's first
    ''' point and m2 the previous bar's last point. Otherwise, m1 is the next bar's first point and
    ''' m2 the current bar's last point. Originals come from the plain sets, and both are scaled by
    ''' one factor perc, so their ratio is kept. At 0 or 180 degrees the X case uses momz and the Y
    ''' case momy; otherwise the components swap.
    ''' </summary>
    Private Sub DividiMomentoSopraSotto(ByVal pil As Integer, ByVal astaPil As Integer, _
                                        ByVal pos As String, ByVal ang As Double, _
                                        ByVal momRes_AsseX() As Double, ByVal momRes_AsseY() As Double)

        Dim perc As Double
        Dim nomeAstaPil As Integer = NomeAstaDaPil_(pil, astaPil)
        Dim nomeAstaPilSopra, nomeAstaPilSotto As Integer
        Dim nsez As Integer
        Dim m1, m2 As Double

        ' A bar name of 0 marks a missing neighbour, which the guard below relies on.
        If astaPil > 0 Then
            nomeAstaPilSopra = NomeAstaDaPil_(pil, astaPil - 1)
        Else
            nomeAstaPilSopra = 0
        End If

        If astaPil < ClLegStr.m3d_pilnra(pil) - 1 Then
            nomeAstaPilSotto = NomeAstaDaPil_(pil, astaPil + 1)
        Else
            nomeAstaPilSotto = 0
        End If

        ' Agli estremi della pilastrata il nodo ha una sola estremita' di pilastro: non c'e' nulla da
        ' ripartire e l'asta che manca non ha sollecitazioni da leggere.
        If (pos = "INI" And nomeAstaPilSopra = 0) Or (pos <> "INI" And nomeAstaPilSotto = 0) Then Exit Sub

        If pos = "INI" Then

            If ang = 0 Or ang = 180 Then

                For nsez = 0 To ClSollAsteX.nroses - 1

                    m1 = ClSollAsteX.momz(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m2 = ClSollAsteX.momz(ClSollAsteX.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteX.nropro - 1, 0))

                    ' Opposite signs, or a zero: perc = R / (m1 - m2), so the new m1 - m2 equals
                    ' R. Example: m1 = 30, m2 = -10, R = 80 give perc = 2, so m1 = 60 and m2 =
                    ' -20. When both are zero their difference is zero, and nothing changes.
                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseX(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseX(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            ' Example: m1 = 10, m2 = 40, R = 60 give perc = 50 / 40 = 1.25, so m1
                            ' = 12.5 and m2 = 50.
                            perc = (momRes_AsseX(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If
                    ' Values are written to the Ger set at the same positions they were read from
                    ' in the plain set.
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = m1
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteXGer.nropro - 1, 0)) = m2
                Next

                ' Y-case loop: the same rule, with momRes_AsseY and momy.
                For nsez = 0 To ClSollAsteY.nroses - 1

                    m1 = ClSollAsteY.momy(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m2 = ClSollAsteY.momy(ClSollAsteX.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteY.nropro - 1, 0))

                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseY(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseY(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            perc = (momRes_AsseY(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If

                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = m1
                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteYGer.nropro - 1, 0)) = m2
                Next
            Else
                ' Orientation 90 or 270: the X case now takes momy and the Y case momz.
                For nsez = 0 To ClSollAsteX.nroses - 1

                    m1 = ClSollAsteX.momy(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m2 = ClSollAsteX.momy(ClSollAsteX.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteX.nropro - 1, 0))

                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseX(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseX(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            perc = (momRes_AsseX(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If

                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = m1
                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteXGer.nropro - 1, 0)) = m2
                Next

                For nsez = 0 To ClSollAsteY.nroses - 1

                    m1 = ClSollAsteY.momz(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, 0, 0))
                    m2 = ClSollAsteY.momz(ClSollAsteX.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteY.nropro - 1, 0))

                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseY(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseY(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            perc = (momRes_AsseY(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If

                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, 0, 0)) = m1
                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPilSopra, nsez, ClSollAsteYGer.nropro - 1, 0)) = m2
                Next
            End If

        Else

            ' End-node split: m1 is the next bar's first point and m2 this bar's last point; the
            ' formulas are the same as at "INI".
            If ang = 0 Or ang = 180 Then
                For nsez = 0 To ClSollAsteX.nroses - 1
                    m1 = ClSollAsteX.momz(ClSollAsteX.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m2 = ClSollAsteX.momz(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, ClSollAsteX.nropro - 1, 0))

                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseX(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseX(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            perc = (momRes_AsseX(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If

                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = m1
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteXGer.nropro - 1, 0)) = m2
                Next

                For nsez = 0 To ClSollAsteY.nroses - 1
                    m1 = ClSollAsteY.momy(ClSollAsteX.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m2 = ClSollAsteY.momy(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, ClSollAsteY.nropro - 1, 0))

                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseY(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseY(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            perc = (momRes_AsseY(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If

                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = m1
                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteYGer.nropro - 1, 0)) = m2
                Next
            Else
                For nsez = 0 To ClSollAsteX.nroses - 1
                    m1 = ClSollAsteX.momy(ClSollAsteX.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m2 = ClSollAsteX.momy(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, ClSollAsteX.nropro - 1, 0))

                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseX(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseX(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            perc = (momRes_AsseX(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If

                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = m1
                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteXGer.nropro - 1, 0)) = m2
                Next

                For nsez = 0 To ClSollAsteY.nroses - 1
                    m1 = ClSollAsteY.momz(ClSollAsteX.punPosSol_(nomeAstaPilSotto, nsez, 0, 0))
                    m2 = ClSollAsteY.momz(ClSollAsteX.punPosSol_(nomeAstaPil, nsez, ClSollAsteY.nropro - 1, 0))

                    If (m1 * m2 <= 0) Then
                        If (Math.Abs(m1 - m2) > 0) Then
                            perc = momRes_AsseY(nsez) / (m1 - m2)
                            m1 *= perc
                            m2 *= perc
                        End If
                    ElseIf (m1 * m2 > 0) Then
                        If (Math.Abs(m1) >= Math.Abs(m2)) Then
                            perc = (momRes_AsseY(nsez) + m2) / m1
                            m1 *= perc
                            m2 *= perc
                        ElseIf (Math.Abs(m2) > Math.Abs(m1)) Then
                            perc = (momRes_AsseY(nsez) - m1) / m2
                            m1 *= perc
                            m2 *= perc
                        End If
                    End If

                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPilSotto, nsez, 0, 0)) = m1
                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(nomeAstaPil, nsez, ClSollAsteYGer.nropro - 1, 0)) = m2
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the inner points of bar asta in both Ger sets as a straight line between its two
    ''' end values, which DividiMomentoSopraSotto may have changed. The component follows the same
    ''' orientation rule: at 0 or 180 degrees X uses momz and Y uses momy, and otherwise they swap.
    ''' End points are left as they are; with nropro at 2 or less there are no inner points.
    ''' </summary>
    Private Sub RaccordaMomenti(ByVal asta As Integer, ByVal ang As Double)

        Dim m1, m2, dm As Double
        Dim nc, np As Integer

        If ang = 0 Or ang = 180 Then
            For nc = 0 To ClSollAsteXGer.nroses - 1
                m1 = ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(asta, nc, 0, 0))
                m2 = ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(asta, nc, ClSollAsteXGer.nropro - 1, 0))
                dm = m2 - m1
                For np = 1 To ClSollAsteXGer.nropro - 2
                    ' The / operator gives a Double even for integer operands, so the fraction is
                    ' not truncated. Example: nropro = 5, m1 = 10, m2 = 30 give points 1 to 3 the
                    ' values 15, 20 and 25.
                    ClSollAsteXGer.momz(ClSollAsteXGer.punPosSol_(asta, nc, np, 0)) = m1 + np / (ClSollAsteXGer.nropro - 1) * dm
                Next
            Next

            For nc = 0 To ClSollAsteYGer.nroses - 1
                m1 = ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(asta, nc, 0, 0))
                m2 = ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(asta, nc, ClSollAsteYGer.nropro - 1, 0))
                dm = m2 - m1
                For np = 1 To ClSollAsteYGer.nropro - 2
                    ClSollAsteYGer.momy(ClSollAsteYGer.punPosSol_(asta, nc, np, 0)) = m1 + np / (ClSollAsteYGer.nropro - 1) * dm
                Next
            Next
        Else
            For nc = 0 To ClSollAsteXGer.nroses - 1
                m1 = ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(asta, nc, 0, 0))
                m2 = ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(asta, nc, ClSollAsteXGer.nropro - 1, 0))
                dm = m2 - m1
                For np = 1 To ClSollAsteXGer.nropro - 2
                    ClSollAsteXGer.momy(ClSollAsteXGer.punPosSol_(asta, nc, np, 0)) = m1 + np / (ClSollAsteXGer.nropro - 1) * dm
                Next
            Next

            For nc = 0 To ClSollAsteYGer.nroses - 1
                m1 = ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(asta, nc, 0, 0))
                m2 = ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(asta, nc, ClSollAsteYGer.nropro - 1, 0))
                dm = m2 - m1
                For np = 1 To ClSollAsteYGer.nropro - 2
                    ClSollAsteYGer.momz(ClSollAsteYGer.punPosSol_(asta, nc, np, 0)) = m1 + np / (ClSollAsteYGer.nropro - 1) * dm
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the first token of s delimited by spaces or tabs, with leading blanks skipped.
    ''' Example: two spaces, then 12.5, a tab and a tag, give "12.5". A token reaching the end of
    ''' the string is returned whole, and an empty or all-blank string gives "".
    ''' </summary>
    Private Function Valore_(ByVal s As String) As String

        Dim i, iTab, iSep As Integer
        Dim SepPres As Boolean = False

        For i = 1 To Len(s)
            If Not Mid(s, i, 1) = " " And Not Mid(s, i, 1) = vbTab Then
                iSep = i
                SepPres = True
                Exit For
            End If
        Next

        If SepPres Then
            For i = iSep To Len(s)
                If Mid(s, i, 1) = " " Or Mid(s, i, 1) = vbTab Then
                    iTab = i
                    Exit For
                End If
            Next
            ' When no blank follows the token, the loop ends with i past the end; iTab then
            ' becomes Len + 1, and the second branch below returns the rest of the string.
            If i > Len(s) Then iTab = Len(s) + 1
        End If

        ' iTab and iSep are set only when SepPres is True, so an all-blank string leaves both at 0
        ' and falls to the last branch.
        If iTab >= iSep And iTab > 0 And iSep > 0 And iTab <= s.Length Then
            Valore_ = Mid(s, iSep, iTab - iSep)
            s = Mid(s, iTab)
        ElseIf iTab > s.Length Then
            Valore_ = Mid(s, iSep)
            s = ""
        Else
            Valore_ = ""
        End If

    End Function

    ''' <summary>
    ''' The timer is stopped first so the tick fires only once; Main then runs on the UI thread
    ''' until it finishes.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Main()
    End Sub

End Class
