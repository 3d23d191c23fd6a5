' Reads a reinforced-concrete member chain from file: its members, sections, longitudinal bars and
' stirrups. It takes the applied forces at the foot and head of each member from the load cases
' tagged SLU, computes resisting moments and stirrup shear resistance at both ends, and derives a
' capacity-design shear demand for each member. faiTutto is the entry point and fixes the order:
' concrete class, member file, stirrup info, forces, section analysis, output. The routines share
' state through module-level arrays: mmb_* (chain data, filled by leggiMembratura and
' leggiSollecitazioni) and sco_* (the current cut section, filled by sezionaAsta and consumed by
' calcoloSolRdInSezione). Each routine reports failure by setting ritorno to 0. Output goes to an
' info file, a summary file of governing values and an appended shear-hierarchy table.
Imports p_gest.gest
Imports p_leggi3D
Imports p_calsez
Imports p_calsez.calcoli_CA
Imports GerarPil.VarBan.VarieBanali
Imports GerarPil.frm.formatta
Module Module1
    Const TITOLOLOC As String = "Gerarchia pilastri"
    ''' <summary>
    ''' Length tolerance for every coincidence test on progressives and X coordinates: values closer
    ''' than 1e-6 count as equal, and a member shorter than this stops the shear step.
    ''' </summary>
    Const NULLOLOC_generico As Double = 0.000001

    ''' <summary>
    ''' Upper bounds for the fixed-size arrays below; VB array bounds are inclusive, so each array
    ''' has DIM+1 slots indexed from 0.
    ''' </summary>
    Public Const DIM001 As Integer = 50     'Numero massimo di aste nella membratura
    Public Const DIM002 As Integer = 10     'Numero massimo di ferri in un filo
    Public Const DIM003 As Integer = 1000   'Numero massimo di fili
    Public Const DIM004 As Integer = 50     'Numero massimo di sezioni
    Public Const DIM005 As Integer = 200    'Numero massimo di soleciitazioni
    Public Const DIM006 As Integer = 50     'Numero massimo di coordinate sezione 
    Public Const DIM007 As Integer = 500    'Numero massimo di ferri in sezione

    ''' <summary>
    ''' Chain state filled by the readers and consumed by the calculation and output routines; being
    ''' module-level it persists between calls to faiTutto, and only the entries a call rewrites are
    ''' refreshed.
    ''' </summary>
    Dim mmb_despil As String                'Variabile condivisa tra segmenti
    Dim mmb_IDpil As Integer                'Variabile condivisa tra segmenti
    Dim mmb_indele As Integer               'Variabile condivisa tra segmenti
    Dim mmb_nrosol As Integer               'Variabile condivisa tra segmenti
    Dim mmb_nrosez As Integer               'Variabile condivisa tra segmenti
    Dim mmb_nrofer As Integer               'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Number of members; mmb_proast then holds mmb_nroast+1 boundary progressives, member i
    ''' spanning mmb_proast(i) to mmb_proast(i+1).
    ''' </summary>
    Dim mmb_nroast As Integer = 0           'Variabile condivisa tra segmenti
    Dim mmb_nomast(DIM001) As Integer       'Variabile condivisa tra segmenti
    Dim mmb_proast(DIM001) As Double        'Variabile condivisa tra segmenti
    ''' <summary>
    ''' For each flat solicitation index, the load case (PCasol) and sub-case (PSesol) it came from,
    ''' used only when writing output.
    ''' </summary>
    Dim mmb_PCasol(DIM005) As Integer       'Variabile condivisa tra segmenti
    Dim mmb_PSesol(DIM005) As Integer       'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Applied forces per member, flat solicitation index and end: last index 0 is the foot (start
    ''' progressive), 1 the head (end progressive).
    ''' </summary>
    Dim mmb_Mdzsol(DIM001, DIM005, 1) As Double       'Variabile condivisa tra segmenti
    Dim mmb_Mdysol(DIM001, DIM005, 1) As Double       'Variabile condivisa tra segmenti
    Dim mmb_Ndsol(DIM001, DIM005, 1) As Double       'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Resisting moments under negative and positive bending about each axis, same layout as the
    ''' applied forces; ±1 marks an entry for which no result was stored.
    ''' </summary>
    Dim mmb_MrzNegsol(DIM001, DIM005, 1) As Double       'Variabile condivisa tra segmenti
    Dim mmb_MryNegsol(DIM001, DIM005, 1) As Double       'Variabile condivisa tra segmenti
    Dim mmb_MrzPossol(DIM001, DIM005, 1) As Double       'Variabile condivisa tra segmenti
    Dim mmb_MryPossol(DIM001, DIM005, 1) As Double       'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Member length, used as the lever arm of the capacity-design shear and printed in the shear
    ''' report.
    ''' </summary>
    Dim mmb_VedLp(DIM001) As Double         'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Capacity-design shear demand per member and solicitation, one value per member with no end
    ''' index.
    ''' </summary>
    Dim mmb_VedZ(DIM001, DIM005) As Double  'Variabile condivisa tra segmenti
    Dim mmb_VedY(DIM001, DIM005) As Double  'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Stirrup shear resistance per member and solicitation; it is written once per end, so the
    ''' head pass overwrites the foot value.
    ''' </summary>
    Dim mmb_VrdZ(DIM001, DIM005) As Double  'Variabile condivisa tra segmenti
    Dim mmb_VrdY(DIM001, DIM005) As Double  'Variabile condivisa tra segmenti
    ''' <summary>
    ''' These section arrays are sized DIM004 / 5, an upper bound of 10, so at most 11 sections fit.
    ''' </summary>
    Dim mmb_tipsez(DIM004 / 5) As Integer   'Variabile condivisa tra segmenti
    Dim mmb_dimsez(DIM004 / 5, 5) As Double 'Variabile condivisa tra segmenti
    Dim mmb_inisez(DIM004 / 5) As Double    'Variabile condivisa tra segmenti
    Dim mmb_finsez(DIM004 / 5) As Double    'Variabile condivisa tra segmenti
    Dim mmb_spZsez(DIM004 / 5) As Double    'Variabile condivisa tra segmenti
    Dim mmb_spYsez(DIM004 / 5) As Double    'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Longitudinal bars kept from the member file: vertex count, polyline vertices (Z, Y, X) and
    ''' diameter, indexed by bar then vertex.
    ''' </summary>
    Dim mmb_nVefer(DIM003) As Integer       'Variabile condivisa tra segmenti
    Dim mmb_Zfer(DIM003, DIM001) As Double  'Variabile condivisa tra segmenti
    Dim mmb_Yfer(DIM003, DIM001) As Double  'Variabile condivisa tra segmenti
    Dim mmb_Xfer(DIM003, DIM001) As Double  'Variabile condivisa tra segmenti
    Dim mmb_Dfer(DIM003) As Double          'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Stirrup data per member: leg counts in Z and Y, diameter and spacing, taken from the one
    ''' stirrup chosen in leggiMembratura and read by the shear resistance calculation.
    ''' </summary>
    Dim mmb_nbZstf(DIM001) As Integer       'Variabile condivisa tra segmenti
    Dim mmb_nbYstf(DIM001) As Integer       'Variabile condivisa tra segmenti
    Dim mmb_diastf(DIM001) As Double        'Variabile condivisa tra segmenti
    Dim mmb_passtf(DIM001) As Double        'Variabile condivisa tra segmenti

    'Variabili di scambio nel segmento "sezionaAsta"
    Dim sco_Zver(DIM006) As Double 'Variabile condivisa tra segmenti
    ''' <summary>
    ''' Cut-section outline and bars at one progressive; the outline keeps a closing vertex at index
    ''' sco_nrover equal to vertex 0, so it needs sco_nrover+1 slots.
    ''' </summary>
    Dim sco_Yver(DIM006) As Double 'Variabile condivisa tra segmenti
    Dim sco_nrover As Integer      'Variabile condivisa tra segmenti
    Dim sco_Zfer(DIM007) As Double 'Variabile condivisa tra segmenti
    Dim sco_Yfer(DIM007) As Double 'Variabile condivisa tra segmenti
    Dim sco_Dfer(DIM007) As Double 'Variabile condivisa tra segmenti
    Dim sco_nrofer As Integer      'Variabile condivisa tra segmenti

    ''' <summary>
    ''' Info file writer opened by faiTutto and written by most routines, so it must be open before
    ''' any of them runs.
    ''' </summary>
    Dim pfi As System.IO.StreamWriter

    ''' <summary>
    ''' Section-analysis engine reused for every cut: cacoloMomentiRottura clears it and loads the
    ''' material before the first cut, and calcoloSolRdInSezione replaces its contour and bars at
    ''' each cut.
    ''' </summary>
    Dim pd1 As New pfd_classePrincipale.PfdEc2(DIM001, DIM005 / 2, 2, 4, 10)
    Dim pmat As New materialiCA08_funzioniedati.materiali08_dati
    ''' <summary>
    ''' Load-case list loaded by leggiSollecitazioni and read again in aggiornaMembMult for case
    ''' names and descriptions.
    ''' </summary>
    Dim cc1 As New LegCas
    '----------------------------------------------------------------------------
    'Funzione principale
    '----------------------------------------------------------------------------
    Sub faiTutto(cmd As String, ByRef ritorno As Integer)
        Dim nomfilconfer As String, nomfilall3D As String
        Dim nomfilInfo As String, nomfilCriter As String
        Dim ncriter As Integer

        'Acquisizione field di testo dalla stringa del comando
        ritorno = 1

        ' Command fields are read by key and converted with Val, so a non-numeric field gives 0;
        ' that is why an ID of 0 is rejected below.
        mmb_IDpil = Val(estraistringadiretto_(cmd, "IDelconti", "", 0, 0))
        mmb_indele = Val(estraistringadiretto_(cmd, "indele", "", 0, 0))
        ncriter = Val(estraistringadiretto_(cmd, "criteri", "", 0, 0))

        'Controlli campi
        If mmb_IDpil = 0 Then
            ' Returns before the info file is opened, so nothing is written for an invalid ID.
            ritorno = 0
            MsgBox("IDelconti non valido.", vbExclamation, Gestionale.ge2_TITOLOPROG)
            Exit Sub
        End If

        '----------------------------------------------
        'Definizione nome file
        '-----------------------------------------------
        nomfilall3D = Gestionale.ge2_dir.dirlav & "\cemarm\membratu." & StrDup(3 - Len(CStr(mmb_IDpil)), "0") & CStr(mmb_IDpil)
        ' The data files live under cemarm and end in the ID zero-padded to three digits: ID 7
        ' gives membratu.007, ID 42 gives membratu.042.
        nomfilconfer = Gestionale.ge2_dir.dirlav & "\cemarm\membMult." & StrDup(3 - Len(CStr(mmb_IDpil)), "0") & CStr(mmb_IDpil)
        nomfilInfo = Gestionale.ge2_dir.dirlav & "\cemarm\membInfo." & StrDup(3 - Len(CStr(mmb_IDpil)), "0") & CStr(mmb_IDpil)
        ' The criteria file sits directly in the working folder and is numbered by the criteri
        ' field instead of the ID.
        nomfilCriter = Gestionale.ge2_dir.dirlav & "\CRITERI_CA." & StrDup(3 - Len(CStr(ncriter)), "0") & CStr(ncriter)

        ' The info file for this chain is overwritten (append False) on every run.
        pfi = My.Computer.FileSystem.OpenTextFileWriter(nomfilInfo, False)

        'Lettura di informazioni di criteri di calcolo in CA
        impostaClasseCls(nomfilCriter, ritorno)
        ' Each step runs only when the previous one left ritorno non-zero, so a failure skips all
        ' later steps, including the summary and shear report.
        If ritorno <> 0 Then

            'lettura membratura e definizione dei punti di interesse armatori 
            leggiMembratura(nomfilall3D, ritorno)
            If ritorno <> 0 Then

                'Scrittura info staffe
                scriviinfoStaffe()

                'Lettura Sollecitazioni
                leggiSollecitazioni(ritorno)
                ' This early return closes pfi itself because it bypasses the Close at the end.
                If ritorno = 0 Then pfi.Close() : Exit Sub

                'Calcolo dei momenti di rottura a Nsd
                cacoloMomentiRottura(nomfilInfo, ritorno)

                'Aggiornamento del file membratura multipla (Sollecitazioni agenti e sollecitazioni resistenti
                If ritorno <> 0 Then aggiornaMembMult(nomfilconfer, ritorno)
            End If
        End If

        pfi.Close()

    End Sub
    '----------------------------------------------------------------------------
    'Scrittura delle informazioni
    '----------------------------------------------------------------------------
    Sub scriviinfoStaffe()
        Dim i As Integer
        pfi.WriteLine("")
        ' Writes the leg counts, diameter and spacing found by leggiMembratura, so it must run
        ' after that routine.
        For i = 0 To mmb_nroast - 1
            SalvaDatoFile(pfi, CStr(mmb_nbZstf(i)), "NrobraZstf_ast" & Str(i), "")
            SalvaDatoFile(pfi, CStr(mmb_nbYstf(i)), "NrobraYstf_ast" & Str(i), "")
            SalvaDatoFile(pfi, CStr(mmb_diastf(i)), "DiamStf_ast" & Str(i), "")
            SalvaDatoFile(pfi, CStr(mmb_passtf(i)), "PassoStf_ast" & Str(i), "")
        Next i
    End Sub
    '------------------------------------------------------------------------------
    'Imposta la classe del calculstruzzo
    Sub impostaClasseCls(nomfil As String, ByRef ritorno As Integer)
        Dim linea As String
        Dim fck As Double
        Dim ncla As Integer

        ritorno = 1
        fck = 0
        ' Scans the criteria file line by line and takes fck from the first line containing the
        ' marker |PC  81|; a read error is reported and returns ritorno 0.
        Try
            Using objReader As New System.IO.StreamReader(nomfil)
                Do
                    linea = objReader.ReadLine()
                    If InStr(linea, "|PC  81|") > 0 Then
                        fck = Val(Valore_(linea, " "))
                        Exit Do
                    End If
                Loop While Not objReader.EndOfStream
            End Using

        Catch e As Exception
            ritorno = 0
            MsgBox("Errore in lettura del file :" & nomfil & vbCr & "Try: " & e.Message, vbInformation, TITOLOLOC)
            Exit Sub
        End Try

        ' A missing marker, a non-numeric value or an empty file all leave fck at 0 and fail here.
        If fck = 0 Then
            ritorno = 0
            MsgBox("fck non valido.", vbExclamation, TITOLOLOC)
            Exit Sub

        End If
        ' fck selects the concrete class index, the only file-derived input to the material set-up
        ' below; the other arguments are fixed values.
        ncla = pmat.m83_punclaDafck_(fck)

        'Classe CALCESTRUZZO 2,800D+07 0.20        1 /  35 /  41.5
        pmat.m83_impostaMateriale(0, 0.000012, ncla, 1.5, "Altro", 230.0, 0.002, 0.0035, 0.85, 1, 1,
                                  1.15, "Altro", 4500, 2000000, 1.15,
                                  0.075, 15, 2550)

        'NOmeclasse
        SalvaDatoFile(pfi, pmat.m82_NomCla_(-1), "classeCLS", "")

    End Sub
    '----------------------------------------------------------------------------
    'LEttura della membratura - dimensione aste - sezione aste - lettura ferri 
    '----------------------------------------------------------------------------
    Sub leggiMembratura(nomFil As String, Optional ByRef ritorno As Integer = 1)
        Dim i, j, puncor As Integer
        Dim j_cor As Integer
        Dim linea, tipfer As String
        Dim pro_cor As Double
        ' xRif is the X of the last accepted stirrup and xstafPre the X of the previous stirrup of
        ' any kind; both start at 999999, so the first stirrup can match neither test.
        Dim xRif As Double = 999999.0
        Dim xstafPre As Double = 999999.0

        ritorno = 1
        ' Any exception while reading, including an index beyond the array sizes, is caught and
        ' reported with ritorno 0.
        Try
            Using objReader As New System.IO.StreamReader(nomFil)

                'Legge info generale membratura
                linea = objReader.ReadLine()
                ' The file is read positionally in this order: description, members, two skipped
                ' blocks, sections, bars; one extra or missing line shifts every later field.
                mmb_despil = Trim(linea)

                'Legge Info Aste
                linea = objReader.ReadLine()
                mmb_nroast = Valore_(linea, " ")
                For i = 0 To mmb_nroast - 1
                    linea = objReader.ReadLine()
                    mmb_nomast(i) = Valore_(linea, " ")
                    linea = objReader.ReadLine()
                    ' The first value becomes this member's start and the second its end, stored
                    ' in the next slot; the next member's line then overwrites that slot with its
                    ' own start, giving nroast+1 boundaries.
                    mmb_proast(i) = Valore_(linea, " ")
                    mmb_proast(i + 1) = Valore_(linea, " ")
                    linea = objReader.ReadLine()
                    ' Each member's point list is counted and skipped unread.
                    puncor = Valore_(linea, " ")
                    For j = 0 To puncor - 1
                        linea = objReader.ReadLine()
                    Next j
                    ' Leg counts start at 0 here because aggiungiInfoStaffe resets them only for
                    ' the first stirrup of a member and otherwise only increments them.
                    mmb_nbZstf(i) = 0
                    mmb_nbYstf(i) = 0
                Next i

                'Legge caratteristiche materiali e sezioni
                For i = 0 To 1
                    ' Two count-prefixed blocks are skipped whole; only their counts are parsed.
                    linea = objReader.ReadLine()
                    puncor = Valore_(linea, " ")
                    For j = 0 To puncor - 1
                        linea = objReader.ReadLine()
                    Next j
                Next i

                'Legge sezioni delle aste inserite nell'unifilare
                'Legge aste
                linea = objReader.ReadLine()
                mmb_nrosez = Valore_(linea, " ")
                For i = 0 To mmb_nrosez - 1
                    ' Per section: an ignored line, the type (1 rectangle, 3 circle, others
                    ' rejected later), another ignored line, six dimension lines (0 base or
                    ' diameter, 1 height), the start/end progressive line and the Z/Y offset line.
                    linea = objReader.ReadLine()
                    linea = objReader.ReadLine()
                    mmb_tipsez(i) = Valore_(linea, " ")
                    linea = objReader.ReadLine()
                    'Lettura dati sezione
                    For j = 0 To 5
                        linea = objReader.ReadLine()
                        mmb_dimsez(i, j) = Valore_(linea, " ")
                    Next j
                    'Progressive
                    linea = objReader.ReadLine()
                    mmb_inisez(i) = Valore_(linea, " ")
                    mmb_finsez(i) = Valore_(linea, " ")
                    'Legge lo sposamento dell'asse sezione
                    linea = objReader.ReadLine()
                    mmb_spZsez(i) = Valore_(linea, " ")
                    mmb_spYsez(i) = Valore_(linea, " ")
                Next i

                'Legge Ferri
                mmb_nrofer = 0
                linea = objReader.ReadLine()
                puncor = Valore_(linea, " ")
                ' The For bound is taken once from puncor, so reusing puncor below as a member
                ' index does not change how many bars are read.
                For i = 0 To puncor - 1
                    linea = objReader.ReadLine()
                    mmb_Dfer(mmb_nrofer) = Valore_(linea, " ")
                    ' tipfer is what remains of the line after the diameter has been read,
                    ' compared exactly with L and T.
                    tipfer = Trim(linea)
                    linea = objReader.ReadLine()
                    mmb_nVefer(mmb_nrofer) = Valore_(linea, " ")
                    For j = 0 To mmb_nVefer(mmb_nrofer) - 1
                        linea = objReader.ReadLine()
                        mmb_Zfer(mmb_nrofer, j) = Valore_(linea, " ")
                        mmb_Yfer(mmb_nrofer, j) = Valore_(linea, " ")
                        mmb_Xfer(mmb_nrofer, j) = Valore_(linea, " ")
                    Next j

                    'Scarto ferri longitudinali
                    If tipfer = "L" Then
                        mmb_nrofer = mmb_nrofer + 1

                    ElseIf tipfer = "T" Then
                        'Aggiunge info sulle staffe - INIZIO
                        j_cor = -1
                        ' A stirrup at the same X as the last accepted one adds its legs to the
                        ' same member; puncor still holds that member's index from the earlier
                        ' match.
                        If Math.Abs(xRif - mmb_Xfer(mmb_nrofer, 0)) < NULLOLOC_generico Then
                            'stesso asse 
                            j_cor = 1

                        Else
                            For j = 0 To mmb_nroast - 1
                                pro_cor = (mmb_proast(j + 1) + mmb_proast(j)) / 2

                                ' The first member in index order that meets both bounds wins; if
                                ' none does, j_cor stays -1 and the stirrup is ignored.
                                If pro_cor <= mmb_Xfer(mmb_nrofer, 0) And pro_cor >= xstafPre Then
                                    j_cor = 0
                                    puncor = j
                                    Exit For

                                End If

                            Next j
                        End If
                        
                        'Legge stafffe
                        If j_cor <> -1 Then
                            ' j_cor 0 resets the member's stirrup data and sets diameter and
                            ' spacing, 1 only adds legs; a failed section lookup ends the whole
                            ' read with ritorno 0.
                            aggiungiInfoStaffe(puncor, pro_cor, xstafPre, j_cor, ritorno)
                            If ritorno = 0 Then Exit Sub
                            xRif = mmb_Xfer(mmb_nrofer, 0)
                        End If
                        ' Updated for every stirrup, accepted or not, so the spacing is always
                        ' measured from the stirrup just before in file order.
                        xstafPre = mmb_Xfer(mmb_nrofer, 0)

                    End If

                Next i
            End Using

        Catch e As Exception
            ritorno = 0
            MsgBox("Errore in lettura del file :" & nomFil & vbCr & "Try: " & e.Message, vbInformation, TITOLOLOC)
        End Try

    End Sub
    '
    Sub aggiungiInfoStaffe(punast As Integer, proast As Double, xstaffPre As Double, incrementa As Integer, ByRef ritorno As Integer)
        Dim i, punsez As Integer
        Dim base, altez As Double

        'Ricerca della sezione corrispondente 
        punsez = puntaSezione_(punast, proast, ritorno)
        If ritorno = 0 Then Exit Sub

        ' The section at the member's mid-length supplies base (dimension 0) and height (dimension
        ' 1) as thresholds for leg counting.
        base = mmb_dimsez(punsez, 0)
        altez = mmb_dimsez(punsez, 1)
        ritorno = 1

        'Aggiorna informazioni staffe
        If incrementa = 0 Then
            'prima staffa sull'asta
            mmb_diastf(punast) = mmb_Dfer(mmb_nrofer)
            ' Spacing is the X distance from the preceding stirrup, e.g. 140 - 120 = 20.
            mmb_passtf(punast) = mmb_Xfer(mmb_nrofer, 0) - xstaffPre
            mmb_nbZstf(punast) = 0
            mmb_nbYstf(punast) = 0
        End If

        'controllo direzione
        For i = 0 To mmb_nVefer(mmb_nrofer) - 2
            ' A stirrup segment counts as a leg in a direction when its span in that coordinate
            ' exceeds 70% of the section size. Example: base 30, height 50: a segment from Z 2 to
            ' Z 28 spans 26 > 21 and adds one Z leg; a rectangular hoop listed with five vertices,
            ' the first repeated at the end, gives two Z and two Y legs.
            If Math.Abs(mmb_Zfer(mmb_nrofer, i) - mmb_Zfer(mmb_nrofer, i + 1)) > base * 0.7 Then
                mmb_nbZstf(punast) += 1
            End If

            If Math.Abs(mmb_Yfer(mmb_nrofer, i) - mmb_Yfer(mmb_nrofer, i + 1)) > altez * 0.7 Then
                mmb_nbYstf(punast) += 1
            End If

        Next i


    End Sub


    '----------------------------------------------------------------------------
    'Aggiorna file membratura multipla
    '----------------------------------------------------------------------------
    Sub aggiornaMembMult(nomfil As String, ByRef ritorno As Integer)
        ' Shear-hierarchy report shared by all chains: the first element (indele 0) deletes it and
        ' writes the title, later ones append to it.
        Dim nomfilTaglio As String = Gestionale.ge2_dir.dirlav & "\GerarTagliPil.tx1"
        ' Per member, the index of the governing solicitation for each quantity; the moment index
        ' arrays carry the end in their second index.
        Dim i, j, punmax_MrzPosBasso(DIM001, 1), punmax_MryPosBasso(DIM001, 1), punmax_MrzNegBasso(DIM001, 1), punmax_MryNegbasso(DIM001, 1) As Integer
        Dim punmax_VedZ(DIM001), punmax_VedY(DIM001), punmax_VrdZ(DIM001), punmax_VrdY(DIM001) As Integer
        Dim pfs As System.IO.StreamWriter
        Dim s As String
        Dim rapzet, rapyet As Double

        ritorno = 1
        'Salvataggio info sulle sollecitazioni
        SalvaDatoFile(pfi, mmb_despil, "despil", "")
        pfi.WriteLine("")
        pfi.WriteLine("INFO SOLLECITAZIONI:")
        pfi.WriteLine("")
        SalvaDatoFile(pfi, CStr(mmb_nrosol), "nrosol", "")
        ' Each flat solicitation index is written with its case and sub-case and with the case
        ' name and description taken from cc1.
        For i = 0 To mmb_nrosol - 1
            SalvaDatoFile(pfi, CStr(mmb_PCasol(i)), "puncas_sol " & CStr(i), "")
            SalvaDatoFile(pfi, CStr(mmb_PSesol(i)), "punses_sol " & CStr(i), "")
            SalvaDatoFile(pfi, CStr(cc1.nomcas_cas(mmb_PCasol(i))), "nomcas_sol " & CStr(i), "")
            SalvaDatoFile(pfi, cc1.descas_cas(mmb_PCasol(i)), "descas_sol " & CStr(i), "")
        Next i

        pfi.WriteLine("")
        pfi.WriteLine("ASTE:")
        pfi.WriteLine("")
        SalvaDatoFile(pfi, CStr(mmb_nroast), "NumeroAste", "")
        For i = 0 To mmb_nroast - 1
            SalvaDatoFile(pfi, CStr(mmb_nomast(i)), "nomast_ast " & CStr(i), "")
            SalvaDatoFile(pfi, CStr(mmb_proast(i)), "proini_ast " & CStr(i), "")
            SalvaDatoFile(pfi, CStr(mmb_proast(i + 1)), "profin_ast " & CStr(i), "")
        Next i

        'salvataggio delle sollecitazioni agenti e resistenti
        pfi.WriteLine("")
        pfi.WriteLine("SOLLECITAZIONI AGENTI E RESISTENTI:")
        pfi.WriteLine("")
        For i = 0 To mmb_nroast - 1
            For j = 0 To mmb_nrosol - 1
                SalvaDatoFile(pfi, CStr(mmb_Mdzsol(i, j, 0)), "MdzBasso_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_Mdysol(i, j, 0)), "MdyBasso_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_Ndsol(i, j, 0)), "NdBasso_ast_sol" & Str(i) & Str(j), "")

                SalvaDatoFile(pfi, CStr(mmb_MrzNegsol(i, j, 0)), "MrZnegBasso_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_MrzPossol(i, j, 0)), "MrZposBasso_ast_sol" & Str(i) & Str(j), "")

                SalvaDatoFile(pfi, CStr(mmb_MryNegsol(i, j, 0)), "MrYnegBasso_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_MryPossol(i, j, 0)), "MrYposBasso_ast_sol" & Str(i) & Str(j), "")

                SalvaDatoFile(pfi, CStr(mmb_Mdzsol(i, j, 1)), "MdzAlto_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_Mdysol(i, j, 1)), "MdyAlto_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_Ndsol(i, j, 1)), "NdAlto_ast_sol" & Str(i) & Str(j), "")

                SalvaDatoFile(pfi, CStr(mmb_MrzNegsol(i, j, 1)), "MrZnegAlto_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_MrzPossol(i, j, 1)), "MrZposAlto_ast_sol" & Str(i) & Str(j), "")

                SalvaDatoFile(pfi, CStr(mmb_MryNegsol(i, j, 1)), "MrYnegAlto_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_MryPossol(i, j, 1)), "MrYposAlto_ast_sol" & Str(i) & Str(j), "")

                SalvaDatoFile(pfi, CStr(mmb_VedZ(i, j)), "VedZ_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_VedY(i, j)), "VedY_ast_sol" & Str(i) & Str(j), "")

                SalvaDatoFile(pfi, CStr(mmb_VrdZ(i, j)), "VrdZ_ast_sol" & Str(i) & Str(j), "")
                SalvaDatoFile(pfi, CStr(mmb_VrdY(i, j)), "VrdY_ast_sol" & Str(i) & Str(j), "")

                ' Governing picks: the largest |Ved|, the smallest |Vrd| and, below, the smallest
                ' |Mr| at each end, each seeded by j = 0; on ties the earlier index is kept, and
                ' with no solicitations every pick stays at 0.
                If j = 0 OrElse Math.Abs(mmb_VedZ(i, punmax_VedZ(i))) < Math.Abs(mmb_VedZ(i, j)) Then punmax_VedZ(i) = j
                If j = 0 OrElse Math.Abs(mmb_VedY(i, punmax_VedY(i))) < Math.Abs(mmb_VedY(i, j)) Then punmax_VedY(i) = j
                If j = 0 OrElse Math.Abs(mmb_VrdZ(i, punmax_VrdZ(i))) > Math.Abs(mmb_VrdZ(i, j)) Then punmax_VrdZ(i) = j
                If j = 0 OrElse Math.Abs(mmb_VrdY(i, punmax_VrdY(i))) > Math.Abs(mmb_VrdY(i, j)) Then punmax_VrdY(i) = j


                ' k = 0 is the foot and 1 the head; the same index arrays serve both ends.
                For k As Integer = 0 To 1
                    If j = 0 OrElse Math.Abs(mmb_MrzNegsol(i, punmax_MrzNegBasso(i, k), k)) > Math.Abs(mmb_MrzNegsol(i, j, k)) Then punmax_MrzNegBasso(i, k) = j
                    If j = 0 OrElse Math.Abs(mmb_MrzPossol(i, punmax_MrzPosBasso(i, k), k)) > Math.Abs(mmb_MrzPossol(i, j, k)) Then punmax_MrzPosBasso(i, k) = j

                    If j = 0 OrElse Math.Abs(mmb_MryNegsol(i, punmax_MryNegbasso(i, k), k)) > Math.Abs(mmb_MryNegsol(i, j, k)) Then punmax_MryNegbasso(i, k) = j
                    If j = 0 OrElse Math.Abs(mmb_MryPossol(i, punmax_MryPosBasso(i, k), k)) > Math.Abs(mmb_MryPossol(i, j, k)) Then punmax_MryPosBasso(i, k) = j
                Next k

            Next j
        Next i

        'Salvataggio dati sintesi
        pfs = My.Computer.FileSystem.OpenTextFileWriter(nomfil, False, System.Text.Encoding.ASCII)

        'Scrittura della data del salvataggio
        SalvaDatoFile(pfs, dataSalvataggio_(), "dataSalvataggio", "")

        ' The summary file opened above (overwritten, ASCII) gets the save date, the member ranges
        ' and the picks made above; the resisting moments written under the Max keys are the
        ' smallest-magnitude picks.
        SalvaDatoFile(pfs, CStr(mmb_nroast), "NumeroAste", "")
        For i = 0 To mmb_nroast - 1
            SalvaDatoFile(pfs, CStr(mmb_proast(i)), "proini_ast " & CStr(i), "")
            SalvaDatoFile(pfs, CStr(mmb_proast(i + 1)), "profin_ast " & CStr(i), "")

            'Basso
            SalvaDatoFile(pfs, CStr(mmb_MrzNegsol(i, punmax_MrzNegBasso(i, 0), 0)), "MrzNegMaxBasso_ast" & Str(i), "")
            SalvaDatoFile(pfs, CStr(mmb_MrzPossol(i, punmax_MrzPosBasso(i, 0), 0)), "MrzPosMaxBasso_ast" & Str(i), "")

            SalvaDatoFile(pfs, CStr(mmb_MryNegsol(i, punmax_MryNegbasso(i, 0), 0)), "MryNegMaxBasso_ast" & Str(i), "")
            SalvaDatoFile(pfs, CStr(mmb_MryPossol(i, punmax_MryPosBasso(i, 0), 0)), "MryPosMaxBasso_ast" & Str(i), "")

            'Alto
            SalvaDatoFile(pfs, CStr(mmb_MrzNegsol(i, punmax_MrzNegBasso(i, 1), 1)), "MrzNegMaxAlto_ast" & Str(i), "")
            SalvaDatoFile(pfs, CStr(mmb_MrzPossol(i, punmax_MrzPosBasso(i, 1), 1)), "MrzPosMaxAlto_ast" & Str(i), "")

            SalvaDatoFile(pfs, CStr(mmb_MryNegsol(i, punmax_MryNegbasso(i, 1), 1)), "MryNegMaxAlto_ast" & Str(i), "")
            SalvaDatoFile(pfs, CStr(mmb_MryPossol(i, punmax_MryPosBasso(i, 1), 1)), "MryPosMaxAlto_ast" & Str(i), "")

            SalvaDatoFile(pfs, CStr(mmb_VedZ(i, punmax_VedZ(i))), "VedZmax_ast" & Str(i), "")
            SalvaDatoFile(pfs, CStr(mmb_VedY(i, punmax_VedY(i))), "VedYmax_ast" & Str(i), "")

            SalvaDatoFile(pfs, CStr(mmb_VrdZ(i, punmax_VrdZ(i))), "VrdZmin_ast" & Str(i), "")
            SalvaDatoFile(pfs, CStr(mmb_VrdY(i, punmax_VrdY(i))), "VrdYmin_ast" & Str(i), "")

        Next i
        pfs.Close()


        'Salvataggio dati per gerachia taglio - membratura multipla
        If mmb_indele = 0 And System.IO.File.Exists(nomfilTaglio) Then System.IO.File.Delete(nomfilTaglio)
        Try
            ' Opened in append mode, so each call adds one block: a blank line, the ID line, a
            ' column header and one row per member.
            Using psf As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(nomfilTaglio, True)
                If mmb_indele = 0 Then psf.WriteLine("Gerarchia delle resistenze - taglio pilastri - bassa duttilita (gr=1.1)")
                psf.WriteLine("  ")
                psf.WriteLine("ID:" & CStr(mmb_IDpil) & " - " & mmb_despil)
                psf.WriteLine("asta| lp   | Ved Z| Vrd Z|rapp.Z| Ved Y| Vrd Y|rapp.Y|VE|")
                For i = 0 To mmb_nroast - 1
                    s = formatta2_(mmb_nomast(i), "(FD_04)(NP_1)(SC_|)", 1)               'ASTA
                    s += formatta2_(mmb_VedLp(i), "(FD_06)(CD_01)(SC_|)", 1)                  'Lp
                    s += formatta2_(mmb_VedZ(i, punmax_VedZ(i)), "(FD_06)(CD_00)(SC_|)", 1) 'Ved Z
                    s += formatta2_(mmb_VrdZ(i, punmax_VrdZ(i)), "(FD_06)(CD_00)(SC_|)", 1) 'Vrd Z
                    ' Ratio of the smallest resistance to the largest demand; a Ved of 0 gives a
                    ' Double infinity, or NaN when Vrd is also 0, rather than an exception.
                    rapzet = mmb_VrdZ(i, punmax_VrdZ(i)) / mmb_VedZ(i, punmax_VedZ(i))
                    s += formatta2_(rapzet, "(FD_06)(CD_04)(SC_|)", 1)            'Vrd Z / Ved Z
                    s += formatta2_(mmb_VedY(i, punmax_VedY(i)), "(FD_06)(CD_00)(SC_|)", 1) 'Ved Y
                    s += formatta2_(mmb_VrdY(i, punmax_VrdY(i)), "(FD_06)(CD_00)(SC_|)", 1) 'Vrd Y
                    rapyet = mmb_VrdY(i, punmax_VrdY(i)) / mmb_VedY(i, punmax_VedY(i))
                    s += formatta2_(rapyet, "(FD_06)(CD_04)(SC_|)", 1)          'Vrd Y / Ved Y
                    ' A member passes (SI) only when both ratios reach 1.1: ratios 1.25 and 1.04
                    ' give a minimum of 1.04, so NO; a NaN ratio fails the < test and prints SI.
                    If Math.Min(rapzet, rapyet) < 1.1 Then
                        s += "NO|"
                    Else
                        s += "SI|"
                    End If
                    psf.WriteLine(s)
                Next i
            End Using
        Catch e As Exception
            ritorno = 0
            MsgBox("Errore in lettura del file :" & nomfilTaglio & vbCr & "Try: " & e.Message, vbInformation, TITOLOLOC)
        End Try

    End Sub
    '----------------------------------------------------------------------------
    'Calcola i momenti di rottura in corrispondeza della sollecitazioni
    '----------------------------------------------------------------------------
    Sub inizializzaMomentiRottura(punast As Integer)
        ' Fills both ends of a member with the ±1 placeholders over all solicitations; used when a
        ' cut fails, it also replaces a foot result already computed when the head fails.
        Dim i, j As Integer

        'Inizializza
        For i = 0 To mmb_nrosol - 1
            For j = 0 To 1
                mmb_MrzNegsol(punast, i, j) = -1
                mmb_MrzPossol(punast, i, j) = 1
                mmb_MryNegsol(punast, i, j) = -1
                mmb_MryPossol(punast, i, j) = 1
            Next j
        Next i
    End Sub
    '
    Sub calcoloSolRdInSezione(punast As Integer, dove As Integer, ByRef ritorno As Integer)
        ' Loads the cut section from sco_* into pd1 and, for each solicitation, computes the four
        ' resisting moments at end dove (0 foot, 1 head) and the Z and Y stirrup shear
        ' resistances.
        Dim i, j As Integer
        Dim d As Double
        'dove:  0-->Piede 
        '       1-->testa 

        '
        'Imposta orientamento
        '
        pd1.nrocon_ec2 = 1
        ' The section is passed as a single contour of sco_nrover vertices, with the listed
        ' defima_ec2 and punmaa_ec2 entries set to 0.
        pd1.nrover_ec2(0) = sco_nrover
        pd1.defima_ec2(0, 1) = 0
        pd1.defima_ec2(0, 2) = 0
        pd1.defima_ec2(0, 3) = 0
        pd1.punmaa_ec2(0) = 0

        ' Copies indices 0 to sco_nrover inclusive, so the closing vertex added by
        ' coordinateDaSezione is passed too.
        For i = 0 To sco_nrover
            pd1.zsez_ec2(0, i) = sco_Zver(i)
            pd1.ysez_ec2(0, i) = sco_Yver(i)
        Next i
        '
        'Impostazione ferri
        '
        pd1.nrofer_ec2 = 0
        ' The bar list is emptied first, so each cut holds only its own bars, each entered with
        ' the circle area of its diameter.
        For i = 0 To sco_nrofer - 1
            pd1.CA2_InseriscsiFerro(sco_Zfer(i), sco_Yfer(i), areaCerchio_(sco_Dfer(i)), 1, -1, 1)
        Next i
        'impostazioni delle tolleranze
        pd1.CA2_impostaTolleranze(ritorno, 1)
        ' A tolerance failure returns with ritorno 0, which stops cacoloMomentiRottura.
        If ritorno = 0 Then Exit Sub

        ' The ±1 defaults are written first, so any mode whose result is not accepted keeps them.
        For i = 0 To mmb_nrosol - 1
            mmb_MrzNegsol(punast, i, dove) = -1
            mmb_MrzPossol(punast, i, dove) = 1
            mmb_MryNegsol(punast, i, dove) = -1
            mmb_MryPossol(punast, i, dove) = 1


            'impostazione delle sollecitazioni - momenti negativi e positivi
            pd1.Utl_InserSolage(mmb_Mdzsol(punast, i, dove), mmb_Mdysol(punast, i, dove), mmb_Ndsol(punast, i, dove))
            ' Modes 1 to 4 fill the negative and positive resisting moment about Z (read from
            ' solage_ec2(1)) and about Y (solage_ec2(2)); a value is stored only when j equals 1
            ' after the call, and the applied forces are entered again before each call.
            pd1.CA3_pfdSolUlt(1, j, "")
            If j = 1 Then mmb_MrzNegsol(punast, i, dove) = pd1.solage_ec2(1)

            pd1.Utl_InserSolage(mmb_Mdzsol(punast, i, dove), mmb_Mdysol(punast, i, dove), mmb_Ndsol(punast, i, dove))
            pd1.CA3_pfdSolUlt(2, j, "")
            If j = 1 Then mmb_MrzPossol(punast, i, dove) = pd1.solage_ec2(1)

            pd1.Utl_InserSolage(mmb_Mdzsol(punast, i, dove), mmb_Mdysol(punast, i, dove), mmb_Ndsol(punast, i, dove))
            pd1.CA3_pfdSolUlt(3, j, "")
            If j = 1 Then mmb_MryNegsol(punast, i, dove) = pd1.solage_ec2(2)

            pd1.Utl_InserSolage(mmb_Mdzsol(punast, i, dove), mmb_Mdysol(punast, i, dove), mmb_Ndsol(punast, i, dove))
            pd1.CA3_pfdSolUlt(4, j, "")
            If j = 1 Then mmb_MryPossol(punast, i, dove) = pd1.solage_ec2(2)

            '
            'Calcolo taglio resistente
            '
            pd1.Utl_InserSolage(mmb_Mdzsol(punast, i, dove), mmb_Mdysol(punast, i, dove), mmb_Ndsol(punast, i, dove))
            ' The stirrup area comes from the leg count in that direction and the stirrup
            ' diameter, with the member's stirrup spacing; a member that got no stirrup keeps 0
            ' legs.
            d = ca7_aFerriTotale_(mmb_nbZstf(punast), mmb_diastf(punast))
            ' Direction argument 0 gives VrdZ and 1 gives VrdY; the other arguments are fixed. The
            ' result has no end index, so the head call overwrites the foot value.
            mmb_VrdZ(punast, i) = CA3_taglio_VRd_conStaffe_(pd1, pmat, d,
                                                            mmb_passtf(punast), j, 0, -1, -1, 1, 1, 1, 2.5, 0, 0, 0)


            d = ca7_aFerriTotale_(mmb_nbYstf(punast), mmb_diastf(punast))
            mmb_VrdY(punast, i) = CA3_taglio_VRd_conStaffe_(pd1, pmat, d,
                                                            mmb_passtf(punast), j, 1, -1, -1, 1, 1, 1, 2.5, 0, 0, 0)

        Next i
    End Sub
    '
    Sub calcoloTaglioVed(punast As Integer, ritorno As Integer)
        ' ritorno is taken by value, so the 0 set for a near-zero length only ends this routine
        ' and leaves the caller's flag unchanged.
        Dim i As Integer
        Dim d, lp As Double
        '
        'Calcola Taglio sollecitante - per capacity design
        '
        lp = mmb_proast(punast + 1) - mmb_proast(punast)
        mmb_VedLp(punast) = lp
        If lp < NULLOLOC_generico Then
            ritorno = 0
            Exit Sub
        End If

        For i = 0 To mmb_nrosol - 1

            'Direzione Z
            mmb_VedZ(punast, i) = Math.Abs(mmb_MryNegsol(punast, i, 0)) + Math.Abs(mmb_MryPossol(punast, i, 1))
            ' Z demand from the Y resisting moments: the larger of the two opposite-sign end pairs
            ' divided by the length. Example: 200 + 150 = 350 and 220 + 160 = 380, lp 300, so VedZ
            ' = 380 / 300 ≈ 1.267.
            d = Math.Abs(mmb_MryPossol(punast, i, 0)) + Math.Abs(mmb_MryNegsol(punast, i, 1))
            mmb_VedZ(punast, i) = Math.Max(mmb_VedZ(punast, i), d) / lp

            'Direzione Y
            mmb_VedY(punast, i) = Math.Abs(mmb_MrzNegsol(punast, i, 0)) + Math.Abs(mmb_MrzPossol(punast, i, 1))
            ' The Y demand mirrors this with the Z resisting moments.
            d = Math.Abs(mmb_MrzPossol(punast, i, 0)) + Math.Abs(mmb_MrzNegsol(punast, i, 1))
            mmb_VedY(punast, i) = Math.Max(mmb_VedY(punast, i), d) / lp

        Next i
    End Sub
    '
    Sub cacoloMomentiRottura(nomfil As String, ByRef ritorno As Integer)
        Dim i, j As Integer

        'Predisposizine pfd
        pd1.utl_annullaDataBase()
        ' The engine data are cleared and the material set by impostaClasseCls is loaded once;
        ' every cut below reuses them.
        pd1.CA2_inserisciMaterialiSLU(pmat, 1)

        'Calcolo dei momenti in corrispondeza e tali aste
        For i = 0 To mmb_nroast - 1

            ' j = 0 cuts at the foot progressive mmb_proast(i) and j = 1 at the head mmb_proast(i
            ' + 1).
            For j = 0 To 1
                sezionaAsta(nomfil, i, mmb_proast(i + j), ritorno)
                ' A failed cut (no section or unsupported type) gives both ends the ±1
                ' placeholders and skips the head; ritorno stays 0.
                If ritorno = 0 Then
                    inizializzaMomentiRottura(i)
                    Exit For
                End If

                calcoloSolRdInSezione(i, j, ritorno)
                If ritorno = 0 Then Exit Sub

            Next j


            ' ritorno goes by value here, so this check sees the value left by the cut: after a
            ' failed cut the shear is still computed from the placeholders, then the loop stops
            ' with ritorno 0 and aggiornaMembMult is skipped.
            calcoloTaglioVed(i, ritorno)
            If ritorno = 0 Then Exit Sub

        Next i
    End Sub
    '
    '----------------------------------------------------------------------------
    'Funzione esegue il sezionamento delle membratura in corrispondenza della progressiva e determ
    'ina la svttosezione.
    'INPUT:
    '   1) punast --> puntatore asta
    '   2) progre --> progressiva del punto di interesse
    'OUTPUT:
    '   1) sco_* --> variabili incrociate vedi struttura
    '----------------------------------------------------------------------------
    Sub sezionaAsta(nomfil As String, punast As Integer, progre As Double, ByRef ritorno As Integer)
        Dim i, j, puncor As Integer

        ' Each cut is logged with member name and progressive, followed by its outline and bars.
        pfi.WriteLine("")
        pfi.WriteLine("ASTA " & CStr(mmb_nomast(punast)) & " - PROGRESSIVA " & CStr(progre))
        pfi.WriteLine("")

        'Ricerca della sezione corrispondente 
        puncor = puntaSezione_(punast, progre, ritorno)
        If ritorno = 0 Then Exit Sub

        'Trova le coordinate della sottosezione
        coordinateDaSezione(puncor, ritorno)
        ' Unsupported section type: the cut is logged, ritorno stays 0 and the caller falls back
        ' to the placeholders.
        If ritorno = 0 Then
            pfi.WriteLine("Tipo sezione non rupportata.")
            pfi.WriteLine("")
            Exit Sub
        End If

        'Salva la sopra sezioni
        SalvaDatoFile(pfi, CStr(sco_nrover), "nrover", "")
        ' The outline is logged without its closing vertex.
        For i = 0 To sco_nrover - 1
            SalvaDatoFile(pfi, CStr(sco_Zver(i)), "Zver" & Str(i), "")
            SalvaDatoFile(pfi, CStr(sco_Yver(i)), "Yver" & Str(i), "")
        Next i

        'Ricerca dei ferri
        sco_nrofer = 0
        ' Collects longitudinal bars whose polyline crosses the cut; stirrups were already dropped
        ' when the file was read.
        For i = 0 To mmb_nrofer - 1
            For j = 0 To mmb_nVefer(i) - 2
                ' A segment counts only when it reaches more than 5 past the cut on both sides, in
                ' either X direction. Example at progre 300: a segment from X 250 to 600 is taken,
                ' one from 250 to 303 is not.
                If (mmb_Xfer(i, j) < progre - 5 And mmb_Xfer(i, j + 1) > progre + 5) Or
                    (mmb_Xfer(i, j + 1) < progre - 5 And mmb_Xfer(i, j) > progre + 5) Then
                    sco_nrofer += 1
                    ' The bar's Z and Y come from the segment's start vertex and are not
                    ' interpolated at the cut.
                    sco_Zfer(sco_nrofer - 1) = mmb_Zfer(i, j)
                    sco_Yfer(sco_nrofer - 1) = mmb_Yfer(i, j)
                    sco_Dfer(sco_nrofer - 1) = mmb_Dfer(i)
                End If
            Next j
        Next i

        'scrive info dei ferri
        pfi.WriteLine("")
        SalvaDatoFile(pfi, CStr(sco_nrofer), "nrofer", "")
        For i = 0 To sco_nrofer - 1
            SalvaDatoFile(pfi, CStr(sco_Zfer(i)), "Zfer" & Str(i), "")
            SalvaDatoFile(pfi, CStr(sco_Yfer(i)), "Yfer" & Str(i), "")
            SalvaDatoFile(pfi, CStr(sco_Dfer(i)), "Dfer" & Str(i), "")
        Next i


    End Sub
    '----------------------------------------------------------------------------
    'La funzione definisce le coordinate delle sezione menti in corrispondeza e un punto 
    'di interesse longitudinale.
    'Input:
    '   1) punsez --> puntatore alla sezione di interesse.
    'Output:
    '   1) sco_* --> Variabili incrociate vedi struttura.
    '   2) ritorno --> 1 tutto OK                0 qualcosa non va...
    '----------------------------------------------------------------------------
    Sub coordinateDaSezione(punsez As Integer, ByRef ritorno As Integer)
        ' Builds the outline of section punsez into sco_Zver/sco_Yver, returning ritorno 0 for a
        ' type other than rectangle or circle.
        Dim i As Integer
        Dim OMEGA, raggio As Double

        '
        'Calcolasezione rettangolare
        '
        If mmb_tipsez(punsez) = 1 Then
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            'Sezione rettangolare
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            sco_nrover = 4
            ' Rectangle with dimension 0 along Z and 1 along Y, from the origin down to (b, -h)
            ' and then shifted by the section offsets; 30 × 50 without offset gives (0,0), (30,0),
            ' (30,-50), (0,-50).
            sco_Zver(0) = 0
            sco_Zver(1) = mmb_dimsez(punsez, 0)
            sco_Zver(2) = mmb_dimsez(punsez, 0)
            sco_Zver(3) = 0
            sco_Yver(0) = 0

            sco_Yver(1) = 0
            sco_Yver(2) = -mmb_dimsez(punsez, 1)
            sco_Yver(3) = -mmb_dimsez(punsez, 1)
            'Aggiunge lo spostamento
            For i = 0 To sco_nrover - 1
                sco_Zver(i) += mmb_spZsez(punsez)
                sco_Yver(i) += mmb_spYsez(punsez)
            Next i
            'X111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111
        ElseIf mmb_tipsez(punsez) = 3 Then
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            'Sezione circolare
            'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            sco_nrover = 36
            ' Circle as a 36-gon, one vertex every 10 degrees, radius half of dimension 0, centred
            ' on the origin; the section offsets are not applied.
            OMEGA = 2 * Math.PI / sco_nrover
            raggio = mmb_dimsez(punsez, 0) / 2
            For i = 0 To sco_nrover - 1
                ' Vertex 0 is (0, r) and the angle grows toward +Z, so with Z right and Y up the
                ' polygon runs clockwise like the rectangle; coordinates are rounded to 3
                ' decimals.
                sco_Zver(i) = Math.Round(raggio * Math.Sin(OMEGA * i), 3)
                sco_Yver(i) = Math.Round(raggio * Math.Cos(OMEGA * i), 3)
            Next i
            'X111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111
        Else
            ' Any other type returns with the previous sco_* outline still in place.
            ritorno = 0
            Exit Sub

        End If


        'Chiude il ciclo
        sco_Zver(sco_nrover) = sco_Zver(0)
        ' Vertex 0 is repeated at index sco_nrover to close the outline.
        sco_Yver(sco_nrover) = sco_Yver(0)

    End Sub
    '----------------------------------------------------------------------------
    'Funzione che determina qual è la sezione interessata dalla progressiva.
    'Input:
    '   1) punast --> puntatore asta di interesse.
    '   2) progre --> progressiva di interesse.
    '
    'Output:
    '   1) ritorno --> 1 tutto ok
    '                  0 qualcosa non va...
    '   2) puncor --> Indica la sezione di interesse senza errori
    '                 ritorna -1 se qualcosa va storto.
    '----------------------------------------------------------------------------
    Function puntaSezione_(punast As Integer, progre As Double, ByRef ritorno As Integer) As Integer
        ' Returns the first section in file order that covers the progressive: strictly inside its
        ' range, on its start when the member extends beyond progre, or on its end when the member
        ' starts before progre. Example: sections 0–300 and 300–600, member 300–600, progre 300:
        ' section 0 fails and section 1 is chosen.
        Dim i, puncor As Integer

        'imposta prima del ciclo
        ritorno = 1
        puncor = -1

        For i = 0 To mmb_nrosez - 1
            'Caso progressiva compresa nel tratto 
            If progre > mmb_inisez(i) + NULLOLOC_generico And progre < mmb_finsez(i) - NULLOLOC_generico Then
                puncor = i
                Exit For
            End If

            'Caso progressiva coincidente con il segmento della sezione
            If Math.Abs(progre - mmb_inisez(i)) < NULLOLOC_generico And mmb_proast(punast + 1) > progre Then
                puncor = i
                Exit For
            End If

            If Math.Abs(progre - mmb_finsez(i)) < NULLOLOC_generico And mmb_proast(punast) < progre Then
                puncor = i
                Exit For
            End If

        Next i

        'Gestione degli errori
        If puncor = -1 Then
            ' When nothing matches, a message is shown and -1 is returned with ritorno 0; callers
            ' must test ritorno before using the index.
            ritorno = 0
            MsgBox("Sezione non trovata.", vbExclamation, TITOLOLOC)
        End If

        Return puncor
    End Function
    '- - - - - - -- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -- - - - 
    Sub leggiSollecitazioni(ByRef ritorno As Integer)
        ' Collects the applied forces of every load case tagged SLU into one flat solicitation
        ' index shared by all members.
        Dim i, j, punast As Integer
        Dim cas As New LegAst

        cc1.legcas(Gestionale.ge2_dir.dirlav, "", ritorno)
        If ritorno = 0 Then Exit Sub

        mmb_nrosol = 0
        ' Sub-cases of successive SLU cases are appended: a first SLU case with 3 sub-cases fills
        ' indices 0 to 2, and the next starts at 3.
        For i = 0 To cc1.nrocas_cas - 1
            If estraistringadiretto_(cc1.infagg_cas(i), "TIPOVER", "", 0, 0) = "SLU" Then

                ' The member results of each case are loaded into the single LegAst object, which
                ' is reused for every case.
                cas.LegAst(Gestionale.ge2_dir.dirlav, 1, cc1.nomcas_cas(i), ritorno)
                If ritorno = 0 Then Exit Sub

                'Acquisizione delle sollecitazioni
                For j = 0 To cas.nroele - 1
                    ' Results are matched to members by member name; a result for a name not in
                    ' the chain is ignored.
                    For punast = 0 To mmb_nroast - 1
                        If mmb_nomast(punast) = cas.nomast(j) Then
                            ' Only the first station (punpro 0, stored as foot) and the last
                            ' (nropro - 1, head) are kept; intermediate stations are skipped.
                            If cas.punpro(j) = 0 Then
                                mmb_Mdzsol(punast, mmb_nrosol + cas.punses(j), 0) = cas.momz(j)
                                mmb_Mdysol(punast, mmb_nrosol + cas.punses(j), 0) = cas.momy(j)
                                mmb_Ndsol(punast, mmb_nrosol + cas.punses(j), 0) = cas.forx(j)
                            ElseIf cas.punpro(j) = cas.nropro - 1 Then
                                mmb_Mdzsol(punast, mmb_nrosol + cas.punses(j), 1) = cas.momz(j)
                                mmb_Mdysol(punast, mmb_nrosol + cas.punses(j), 1) = cas.momy(j)
                                mmb_Ndsol(punast, mmb_nrosol + cas.punses(j), 1) = cas.forx(j)
                            End If
                        End If
                    Next punast
                Next j

                'Scrive le informazioni delle sollecitazioni
                For j = 0 To cc1.nroses_cas(i) - 1
                    'Salva le informazioni della sollecitazione
                    mmb_PCasol(mmb_nrosol + j) = i
                    ' Records the case and sub-case behind each flat index; the loop runs over the
                    ' case list's sub-case count.
                    mmb_PSesol(mmb_nrosol + j) = j
                Next j
                ' The offset for the next SLU case advances by the sub-case count of the loaded
                ' results.
                mmb_nrosol += cas.nroses

            End If
        Next i
    End Sub
End Module
