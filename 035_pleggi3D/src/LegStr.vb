''' <summary>
''' Loads a structural model from a line-oriented text file into public parallel arrays, then
''' answers geometric and membership queries on those arrays. The constructor allocates every array
''' once at a fixed capacity. legstr fills the counts and arrays in file order, adds per-asta
''' clearance extents from an Ingombri file and service-level seismic values from a second file, and
''' reports success through ritorno. Aste and gusci refer to coordinates by index, while travi and
''' pilastri refer to aste by name through slices of the shared m3d_conast list. legstr must run
''' before any query, because every query relies on the counts and indices it loaded.
''' </summary>
Public Class LegStr
    Private Const NULLOLOC_generico As Double = 0.0000001
    ''' <summary>
    ''' Absolute tolerance used for three tests: the zero-length test in AstaVerticale_, the
    ''' horizontal test on the axis z component, and skipping a near-zero orientation in
    ''' VersoriSistemaLocaleAsta.
    ''' </summary>
    Private Const NULLOLOC_geometria As Double = 0.0000001
    ''' <summary>
    ''' AstaVerticale_ treats an asta as vertical when its plan projection divided by its length is
    ''' below this ratio, that is 0.01 % of the length.
    ''' </summary>
    Private Const M3VERA As Double = 0.0001
    ''' <summary>
    ''' Title shown on the message boxes raised by legstr.
    ''' </summary>
    Private TITOLOMSG As String = "LEGGI STRUTTUR - PRINCIPALE"

    ''' <summary>
    ''' Array capacities. The constructor sizes each array 0 To its constant, which gives constant+1
    ''' slots. legstr checks every count it reads against the UBound of the matching array before
    ''' filling it.
    ''' </summary>
    Public Const M3D001 As Integer = 32000
    Public Const M3D002 As Integer = 10000
    Public Const M3D003 As Integer = 32000
    Public Const M3D004 As Integer = 12000
    Public Const M3D005 As Integer = 200
    Public Const M3D006 As Integer = 400
    Public Const M3D007 As Integer = 500
    Public Const M3D008 As Integer = 500
    Public Const M3D009 As Integer = 32000
    Public Const M3D010 As Integer = 100
    Public Const M3D011 As Integer = 12000
    Public Const M3D012 As Integer = 1000

    ''' <summary>
    ''' Text before the word "release" on the first line of the file. It is set to "0.0" on the
    ''' preview path, and Val of it decides whether reading stops after the aste.
    ''' </summary>
    Public m3d_release As String
    Public m3d_nco As Integer
    ''' <summary>
    ''' Coordinates indexed by coordinate pointer 0..m3d_nco-1. Every punco1, punco2, punnod and
    ''' pcogus value is an index into these three arrays.
    ''' </summary>
    Public m3d_x() As Double
    Public m3d_y() As Double
    Public m3d_z() As Double
    ''' <summary>
    ''' Bounding box of the coordinates read by legstr, counting only points whose three components
    ''' are all below 5000 in absolute value.
    ''' </summary>
    Public m3d_xmax As Double
    Public m3d_ymax As Double
    Public m3d_zmax As Double
    Public m3d_xmin As Double
    Public m3d_ymin As Double
    Public m3d_zmin As Double
    Public m3d_nronod As Integer
    ''' <summary>
    ''' Node arrays, indexed 0..m3d_nronod-1. m3d_punnod holds each node's coordinate pointer and is
    ''' what PunNodoDaPunCor_ searches.
    ''' </summary>
    Public m3d_nomnod() As Integer
    Public m3d_colnod() As Integer
    Public m3d_tipnod() As Integer
    Public m3d_vinnod() As Integer
    Public m3d_punnod() As Integer
    Public m3d_pundeN() As Integer
    Public m3d_nroast As Integer
    ''' <summary>
    ''' Asta arrays, indexed by asta pointer 0..m3d_nroast-1. m3d_nomast is the name that
    ''' punAstaDaNome_ searches, and m3d_posast is the ordinal of the asta among those with a
    ''' positive name.
    ''' </summary>
    Public m3d_nomast() As Integer
    Public m3d_posast() As Integer
    Public m3d_punsez() As Integer
    Public m3d_punsvi() As Integer
    Public m3d_punori() As Integer
    Public m3d_colast() As Integer
    Public m3d_linast() As Integer
    ''' <summary>
    ''' Coordinate pointers of the two ends of each asta. The local X axis and the axis vector in
    ''' the inclination function both run from end 1 to end 2.
    ''' </summary>
    Public m3d_punco1() As Integer
    Public m3d_punco2() As Integer
    Public m3d_punins() As Integer
    Public m3d_punrig() As Integer
    Public m3d_pundes() As Integer
    ''' <summary>
    ''' Two clearance points per asta, read from the Ingombri file. They are zeroed for every asta
    ''' when that file cannot be read.
    ''' </summary>
    Public m3d_x1_ing() As Double
    Public m3d_y1_ing() As Double
    Public m3d_z1_ing() As Double
    Public m3d_x2_ing() As Double
    Public m3d_y2_ing() As Double
    Public m3d_z2_ing() As Double
    Public m3d_nrogus As Integer
    ''' <summary>
    ''' Guscio arrays, indexed 0..m3d_nrogus-1. m3d_spostZ is the only real-valued field.
    ''' </summary>
    Public m3d_nomgus() As Integer
    Public m3d_punspe() As Integer
    Public m3d_colgus() As Integer
    Public m3d_tragus() As Integer
    Public m3d_spostZ() As Double
    ''' <summary>
    ''' Coordinate pointers of the four corners, stored as (corner slot 0..3, guscio). Slots 0, 1
    ''' and 2 define the guscio's local axes.
    ''' </summary>
    Public m3d_pcogus(,) As Integer
    Public m3d_nrocon As Integer
    ''' <summary>
    ''' Condizioni di carico. Each has a description line, a coefficient and a type text.
    ''' </summary>
    Public m3d_descon() As String
    Public m3d_coecon() As Double
    Public m3d_tipcon() As String
    Public m3d_nrosol As Integer
    ''' <summary>
    ''' Solai, with the name and the description line of each.
    ''' </summary>
    Public m3d_nomsol() As Integer
    Public m3d_dessol() As String
    Public m3d_nrocso As Integer
    ''' <summary>
    ''' Campiture solai, three integers per record.
    ''' </summary>
    Public m3d_nsocso() As Integer
    Public m3d_pcscso() As Integer
    Public m3d_pcocso() As Integer
    Public m3d_trvnro As Integer
    ''' <summary>
    ''' Travi. m3d_trvppa is the start offset of the trave's aste names inside m3d_conast, and
    ''' m3d_trvnra is how many there are.
    ''' </summary>
    Public m3d_trvid() As Integer
    Public m3d_trvdes() As String
    Public m3d_trvpri() As Integer
    Public m3d_trvnra() As Integer
    Public m3d_trvppa() As Integer
    Public m3d_pilnro As Integer
    ''' <summary>
    ''' Pilastri, laid out like the travi, with m3d_pilppa and m3d_pilnra giving the slice of
    ''' m3d_conast.
    ''' </summary>
    Public m3d_pilid() As Integer
    Public m3d_pildes() As String
    Public m3d_pilpri() As Integer
    Public m3d_pilnra() As Integer
    Public m3d_pilppa() As Integer
    ''' <summary>
    ''' Number of m3d_conast entries filled so far. Travi and pilastri append to the same list, so
    ''' their slices follow one another in read order.
    ''' </summary>
    Public m3d_connas As Integer
    Public m3d_conast() As Integer
    Public m3d_mgunro As Integer
    ''' <summary>
    ''' Macrogusci. Each has an id, a description, a 3x3 real matrix and a slice of guscio names in
    ''' m3d_gumnom.
    ''' </summary>
    Public m3d_mguid() As Integer
    Public m3d_mgudes() As String
    ''' <summary>
    ''' Indexed as (macroguscio, row 0..2, column 0..2). Each row comes from one line of three
    ''' values.
    ''' </summary>
    Public m3d_mguSUt(,,) As Double
    Public m3d_mgunrg() As Integer
    Public m3d_mguppg() As Integer
    ''' <summary>
    ''' Guscio names of all macrogusci, appended in read order. m3d_gumnro counts the filled
    ''' entries.
    ''' </summary>
    Public m3d_gumnro As Integer
    Public m3d_gumnom() As Integer
    ''' <summary>
    ''' Seismic and static parameters, read only when the keyed sismica section is present.
    ''' Otherwise they keep their previous values.
    ''' </summary>
    Public m3d_s8_suolo As Char
    Public m3d_s8_ST As Double
    Public m3d_s8_localita As String
    Public m3d_s8_latitudine As Double
    Public m3d_s8_longitudine As Double
    Public m3d_s8_VN As Double
    Public m3d_s8_coeffUso As Double
    Public m3d_s8_PVRprogetto As Double
    Public m3d_s8_csi As Double
    Public m3d_s8_PVResercizio As Double
    Public m3d_s8_VR As Double
    Public m3d_s8_TRslv As Double
    Public m3d_s8_SSori As Double
    Public m3d_s8_tipoQ As Integer
    Public m3d_s8_tipQ0 As Integer
    Public m3d_s8_tipoAlfa As Integer
    Public m3d_s8_tipoKr As Integer
    Public m3d_s8_duttilita As Integer
    Public m3d_s8_qVer As Double
    Public m3d_s8_qOri As Double
    Public m3d_s8_alfU_alf1 As Double
    Public m3d_s8_KR As Double
    Public m3d_s8_Kw As Double
    Public m3d_s8_regPianta As Integer
    Public m3d_s8_datiSufficienti As Integer
    Public m3d_s8_ag_progetto As Double
    Public m3d_s8_F0_progetto As Double
    Public m3d_s8_TcStella_progetto As Double
    Public m3d_s8_statica_lambda As Double
    Public m3d_s8_statica_flagSd As Integer
    Public m3d_s8_statica_Sd As Double
    Public m3d_s8_statica_flagT1 As Integer
    Public m3d_s8_statica_T1 As Double
    Public m3d_s8_C1_statica As Double
    Public m3d_s8_H_statica As Double
    ''' <summary>
    ''' Service-level values taken from c3_datisismici.tmp. All three are set to -1 when that file
    ''' cannot be opened or parsed.
    ''' </summary>
    Public m3d_s8_ag_esercizio As Double
    Public m3d_s8_F0_esercizio As Double
    Public m3d_s8_TcStella_esercizio As Double
    '
    '
    Public Sub New()
        'inizializzazione di tutte le variabili con il valore massimo possibile
        'altrimenti ho errori di mancata allocazione della memoria
        ReDim m3d_x(0 To M3D001)
        ' Each array is allocated once at its full capacity. legstr never resizes anything, and
        ' the controlloDimMax_ checks compare counts against these UBound values, so changing a
        ' capacity constant changes the largest model that can be loaded.
        ReDim m3d_y(0 To M3D001)
        ReDim m3d_z(0 To M3D001)
        ReDim m3d_nomnod(0 To M3D002)
        ReDim m3d_colnod(0 To M3D002)
        ReDim m3d_tipnod(0 To M3D002)
        ReDim m3d_vinnod(0 To M3D002)
        ReDim m3d_punnod(0 To M3D002)
        ReDim m3d_pundeN(0 To M3D002)
        ReDim m3d_nomast(0 To M3D001)
        ReDim m3d_posast(0 To M3D001)
        ReDim m3d_punsez(0 To M3D001)
        ReDim m3d_punsvi(0 To M3D001)
        ReDim m3d_punori(0 To M3D001)
        ReDim m3d_colast(0 To M3D001)
        ReDim m3d_linast(0 To M3D001)
        ReDim m3d_punco1(0 To M3D001)
        ReDim m3d_punco2(0 To M3D001)
        ReDim m3d_punins(0 To M3D001)
        ReDim m3d_punrig(0 To M3D001)
        ReDim m3d_pundes(0 To M3D001)
        ReDim m3d_x1_ing(0 To M3D001)
        ReDim m3d_y1_ing(0 To M3D001)
        ReDim m3d_z1_ing(0 To M3D001)
        ReDim m3d_x2_ing(0 To M3D001)
        ReDim m3d_y2_ing(0 To M3D001)
        ReDim m3d_z2_ing(0 To M3D001)
        ReDim m3d_nomgus(0 To M3D004)
        ReDim m3d_punspe(0 To M3D004)
        ReDim m3d_colgus(0 To M3D004)
        ReDim m3d_tragus(0 To M3D004)
        ReDim m3d_spostZ(0 To M3D004)
        ReDim m3d_pcogus(0 To 3, 0 To M3D004)
        ReDim m3d_descon(0 To M3D005)
        ReDim m3d_coecon(0 To M3D005)
        ReDim m3d_tipcon(0 To M3D005)
        ReDim m3d_nomsol(0 To M3D006)
        ReDim m3d_dessol(0 To M3D006)
        ReDim m3d_nsocso(0 To M3D012)
        ReDim m3d_pcscso(0 To M3D012)
        ReDim m3d_pcocso(0 To M3D012)
        ReDim m3d_trvid(0 To M3D007)
        ReDim m3d_trvdes(0 To M3D007)
        ReDim m3d_trvpri(0 To M3D007)
        ReDim m3d_trvnra(0 To M3D007)
        ReDim m3d_trvppa(0 To M3D007)
        ReDim m3d_pilid(0 To M3D008)
        ReDim m3d_pildes(0 To M3D008)
        ReDim m3d_pilpri(0 To M3D008)
        ReDim m3d_pilnra(0 To M3D008)
        ReDim m3d_pilppa(0 To M3D008)
        ReDim m3d_conast(0 To M3D009)
        ReDim m3d_mguid(0 To M3D010)
        ReDim m3d_mgudes(0 To M3D010)
        ReDim m3d_mguSUt(0 To M3D010, 0 To 2, 0 To 2)
        ReDim m3d_mgunrg(0 To M3D010)
        ReDim m3d_mguppg(0 To M3D010)
        ReDim m3d_gumnom(0 To M3D011)

    End Sub

    ''' <summary>
    ''' Reads dirlav\nomfil and fills the public arrays. ritorno is 1 on success and 0 when the main
    ''' file fails a check or throws. Failures in the Ingombri or seismic file leave ritorno at 1
    ''' and only put default values in place. visualizzaerrore = 1 enables the exception message and
    ''' is passed to every capacity check.
    ''' </summary>
    Public Sub legstr(ByVal dirlav As String, Optional ByVal nomfil As String = "struttur.str", _
                      Optional ByRef ritorno As Integer = 1, Optional ByVal visualizzaerrore As Integer = 1, _
                      Optional ByVal peranteprima As Integer = 0)
        '
        'peranteprima = 1 --->  'forza la lettura di strutture vecchie per l'anteprima 3D
        ritorno = 1
        Dim i As Integer
        Dim j As Integer
        Dim cont As Integer
        Dim k As Integer
        Dim nroDati As Integer
        Dim nroRighe As Integer
        Dim riga As String

        ' Every parse or I/O exception from the main file, for example CInt on a non-numeric field
        ' or a file shorter than its counts say, lands in the Catch below with ritorno = 0.
        Try
            Using fileStr As New System.IO.StreamReader(dirlav & "\" & nomfil)
                riga = fileStr.ReadLine()
                ' InStr is 1-based, so Left(riga, i - 2) drops the character just before the word.
                ' For "4.01 release", i = 6 and the release becomes "4.01". The count of
                ' coordinates is then on the second line.
                i = InStr(LCase(riga), "release")
                If i > 0 Then
                    m3d_release = Trim(Left(riga, i - 2))
                    riga = fileStr.ReadLine()
                    m3d_nco = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                ElseIf peranteprima = 1 Then
                    m3d_release = "0.0"
                    m3d_nco = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                Else
                    ' This message is shown even when visualizzaerrore is 0.
                    MsgBox("Rilevata release precedente alla 4.01 :" & vbCr & "occorre aprire e risalvare la struttura dall'AMBIENTE GRAFICO (ALTELIN).", MsgBoxStyle.Exclamation, TITOLOMSG)
                    GoTo fineConErrore
                End If

                'coordinate
                If VarBan.VarieBanali.controlloDimMax_(m3d_nco, UBound(m3d_x, 1), "legstr - " & VarBan.VarieBanali.commentoriga_(riga), visualizzaerrore) = 0 Then GoTo fineConErrore
                ' cont is 0 until the first in-range point seeds all six extremes. If no point is
                ' in range, the box keeps its previous values.
                cont = 0
                For i = 0 To m3d_nco - 1
                    riga = fileStr.ReadLine()
                    m3d_x(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_y(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_z(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    ' Points with any component of 5000 or more in absolute value are left out of
                    ' the box. For example (9500, 0, 0) is skipped, which also covers the points
                    ' coordnataLineaCostruzione_ reports as construction coordinates.
                    If Math.Abs(m3d_x(i)) < 5000.0# And Math.Abs(m3d_y(i)) < 5000.0# And Math.Abs(m3d_z(i)) < 5000.0# Then
                        If cont = 0 Then
                            cont = 1
                            m3d_xmax = m3d_x(i)
                            m3d_ymax = m3d_y(i)
                            m3d_zmax = m3d_z(i)
                            m3d_xmin = m3d_x(i)
                            m3d_ymin = m3d_y(i)
                            m3d_zmin = m3d_z(i)
                        End If
                        If m3d_xmax < m3d_x(i) Then m3d_xmax = m3d_x(i)
                        If m3d_ymax < m3d_y(i) Then m3d_ymax = m3d_y(i)
                        If m3d_zmax < m3d_z(i) Then m3d_zmax = m3d_z(i)
                        If m3d_xmin > m3d_x(i) Then m3d_xmin = m3d_x(i)
                        If m3d_ymin > m3d_y(i) Then m3d_ymin = m3d_y(i)
                        If m3d_zmin > m3d_z(i) Then m3d_zmin = m3d_z(i)
                    End If
                Next i

                'nodi
                riga = fileStr.ReadLine()
                ' Each node takes two lines: coordinate pointer, type and colour on the first;
                ' name, restraint code and pundeN on the second.
                m3d_nronod = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                ' controlloDimMax_ returning 0 aborts through fineConErrore. That check is the
                ' only guard before the loop writes indices 0..count-1.
                If VarBan.VarieBanali.controlloDimMax_(m3d_nronod, UBound(m3d_punnod, 1), "legstr - " & VarBan.VarieBanali.commentoriga_(riga), visualizzaerrore) = 0 Then GoTo fineConErrore
                For i = 0 To m3d_nronod - 1
                    riga = fileStr.ReadLine()
                    m3d_punnod(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_tipnod(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_colnod(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    riga = fileStr.ReadLine()
                    m3d_nomnod(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_vinnod(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    ' Val turns text without a leading number into 0 instead of throwing as CInt
                    ' would, so a missing last field reads as 0.
                    m3d_pundeN(i) = CInt(Val(VarBan.VarieBanali.Valore_(riga, " ")))
                Next i

                'aste
                riga = fileStr.ReadLine()
                ' Each asta takes two lines: end pointers, line type and colour, then name and six
                ' more pointers.
                m3d_nroast = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                If VarBan.VarieBanali.controlloDimMax_(m3d_nroast, UBound(m3d_punco1, 1), "legstr - " & VarBan.VarieBanali.commentoriga_(riga), visualizzaerrore) = 0 Then GoTo fineConErrore
                cont = 0
                ' cont counts the aste with a positive name as they are read.
                For i = 0 To m3d_nroast - 1
                    riga = fileStr.ReadLine()
                    m3d_punco1(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_punco2(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_linast(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_colast(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    riga = fileStr.ReadLine()
                    m3d_nomast(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_punsez(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_punsvi(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_punori(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_punins(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_punrig(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_pundes(i) = CInt(Val(VarBan.VarieBanali.Valore_(riga, " ")))
                    ' Only aste with a positive name get a position. With names 5, 0, 7,
                    ' m3d_posast becomes 0 for index 0 and 1 for index 2, while index 1 keeps
                    ' whatever it held before.
                    If m3d_nomast(i) > 0 Then
                        cont = cont + 1
                        m3d_posast(i) = cont - 1
                    End If
                Next i

                ' For a release whose Val is 0, such as the preview "0.0", reading ends after the
                ' aste. The Ingombri and seismic files are not read, and ritorno stays 1.
                If Val(m3d_release) = 0.0# Then
                    fileStr.Close()
                    Exit Sub
                End If

                'gusci
                riga = fileStr.ReadLine()
                ' Each guscio takes two lines: four corner pointers, then trave flag, name,
                ' thickness pointer, Z shift and colour.
                m3d_nrogus = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                If VarBan.VarieBanali.controlloDimMax_(m3d_nrogus, UBound(m3d_tragus, 1), "legstr - " & VarBan.VarieBanali.commentoriga_(riga), visualizzaerrore) = 0 Then GoTo fineConErrore
                For i = 0 To m3d_nrogus - 1
                    riga = fileStr.ReadLine()
                    m3d_pcogus(0, i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_pcogus(1, i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_pcogus(2, i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_pcogus(3, i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    riga = fileStr.ReadLine()
                    m3d_tragus(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_nomgus(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_punspe(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_spostZ(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_colgus(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                Next i

                'sezioni non lette
                riga = fileStr.ReadLine()
                ' This block and the next two are skipped: each starts with a count line followed
                ' by that many lines. Their order must match the file for the following sections
                ' to line up.
                nroDati = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For k = 0 To nroDati - 1
                    riga = fileStr.ReadLine()
                Next k

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                'condizioni di carico
                riga = fileStr.ReadLine()
                ' Each condizione takes two lines: the raw description, then coefficient, an
                ' integer and the type text.
                m3d_nrocon = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                If VarBan.VarieBanali.controlloDimMax_(m3d_nrocon, UBound(m3d_coecon, 1), "legstr - " & VarBan.VarieBanali.commentoriga_(riga), visualizzaerrore) = 0 Then GoTo fineConErrore
                For i = 0 To m3d_nrocon - 1
                    m3d_descon(i) = fileStr.ReadLine()
                    riga = fileStr.ReadLine()
                    m3d_coecon(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    ' The middle integer is read into cont only to move past it. Its value is not
                    ' kept.
                    cont = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_tipcon(i) = Trim(VarBan.VarieBanali.Valore_(riga, " "))
                Next i

                ' Five more count-prefixed blocks are skipped.
                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                ' Six fixed lines are skipped, and the seventh holds the count of the block that
                ' follows.
                riga = fileStr.ReadLine()
                riga = fileStr.ReadLine()
                riga = fileStr.ReadLine()
                riga = fileStr.ReadLine()
                riga = fileStr.ReadLine()
                riga = fileStr.ReadLine()
                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                'solai
                riga = fileStr.ReadLine()
                ' Each solaio takes three lines: the name, the description line stored as is, and
                ' one line that is skipped.
                m3d_nrosol = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                If VarBan.VarieBanali.controlloDimMax_(m3d_nrosol, UBound(m3d_nomsol, 1), "legstr - " & VarBan.VarieBanali.commentoriga_(riga), visualizzaerrore) = 0 Then GoTo fineConErrore
                For i = 0 To m3d_nrosol - 1
                    riga = fileStr.ReadLine()
                    m3d_nomsol(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_dessol(i) = fileStr.ReadLine()
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                riga = fileStr.ReadLine()
                nroRighe = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                For i = 0 To nroRighe - 1
                    riga = fileStr.ReadLine()
                Next i

                'campiture solai
                riga = fileStr.ReadLine()
                ' Each campitura is one line of three integers.
                m3d_nrocso = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                If VarBan.VarieBanali.controlloDimMax_(m3d_nrocso, UBound(m3d_nsocso, 1), "legstr - " & VarBan.VarieBanali.commentoriga_(riga), visualizzaerrore) = 0 Then GoTo fineConErrore
                For i = 0 To m3d_nrocso - 1
                    riga = fileStr.ReadLine()
                    m3d_nsocso(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_pcscso(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                    m3d_pcocso(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                Next i

                'sezioni a chiave
                m3d_trvnro = 0
                m3d_pilnro = 0
                m3d_connas = 0
                m3d_gumnro = 0
                m3d_mgunro = 0
                riga = fileStr.ReadLine()
                ' Keyed sections may come in any order. Lines matching no key are passed over, and
                ' the loop ends when ReadLine returns Nothing at end of file.
                Do While riga IsNot Nothing
                    If InStr(riga, "[travi]") > 0 Then
                        m3d_trvnro = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        For i = 0 To m3d_trvnro - 1
                            riga = fileStr.ReadLine()
                            m3d_trvid(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            m3d_trvdes(i) = VarBan.VarieBanali.Valore_(riga, " ")
                            m3d_trvpri(i) = CInt(Val(riga))
                            riga = fileStr.ReadLine()
                            m3d_trvnra(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            ' The offset is taken before appending. With travi of 3 and 2 aste,
                            ' m3d_trvppa is 0 and 3 and m3d_connas ends at 5, so pilastri read
                            ' afterwards start at 5.
                            m3d_trvppa(i) = m3d_connas
                            For j = 0 To m3d_trvnra(i) - 1
                                m3d_connas = m3d_connas + 1
                                riga = fileStr.ReadLine()
                                m3d_conast(m3d_connas - 1) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            Next j
                            ' Each trave ends with five lines that are not stored.
                            riga = fileStr.ReadLine()
                            riga = fileStr.ReadLine()
                            riga = fileStr.ReadLine()
                            riga = fileStr.ReadLine()
                            riga = fileStr.ReadLine()
                        Next i
                    ElseIf InStr(riga, "[pilastri]") > 0 Then
                        m3d_pilnro = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        For i = 0 To m3d_pilnro - 1
                            riga = fileStr.ReadLine()
                            m3d_pilid(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            m3d_pildes(i) = VarBan.VarieBanali.Valore_(riga, " ")
                            m3d_pilpri(i) = CInt(Val(riga))
                            riga = fileStr.ReadLine()
                            m3d_pilnra(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            m3d_pilppa(i) = m3d_connas
                            For j = 0 To m3d_pilnra(i) - 1
                                m3d_connas = m3d_connas + 1
                                riga = fileStr.ReadLine()
                                m3d_conast(m3d_connas - 1) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            Next j
                            ' Each pilastro ends with two lines that are not stored.
                            riga = fileStr.ReadLine()
                            riga = fileStr.ReadLine()
                        Next i
                    ElseIf InStr(riga, "[macrogusci]") > 0 Then
                        m3d_mgunro = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        For i = 0 To m3d_mgunro - 1
                            riga = fileStr.ReadLine()
                            m3d_mguid(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            m3d_mgudes(i) = Trim(riga)
                            For j = 0 To 2
                                riga = fileStr.ReadLine()
                                m3d_mguSUt(i, j, 0) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                                m3d_mguSUt(i, j, 1) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                                m3d_mguSUt(i, j, 2) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                            Next j
                            riga = fileStr.ReadLine()
                            m3d_mgunrg(i) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            ' Same offset scheme as the travi, applied to m3d_gumnom with
                            ' m3d_gumnro as the running count.
                            m3d_mguppg(i) = m3d_gumnro
                            For j = 0 To m3d_mgunrg(i) - 1
                                m3d_gumnro = m3d_gumnro + 1
                                riga = fileStr.ReadLine()
                                m3d_gumnom(m3d_gumnro - 1) = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                            Next j
                        Next i
                    ElseIf InStr(VarBan.VarieBanali.stringaSenzaSpazi_(riga, 0), "[ntc2008_dati_sismica]") > 0 Then
                        ' The section header line carries the soil category and ST. A fixed
                        ' sequence of lines follows, and its order must match the file exactly.
                        m3d_s8_suolo = CChar(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_ST = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_localita = Trim(riga)
                        riga = fileStr.ReadLine()
                        m3d_s8_latitudine = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_longitudine = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_VN = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_coeffUso = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_PVRprogetto = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_csi = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_PVResercizio = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_VR = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_TRslv = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_SSori = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_tipoQ = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_tipQ0 = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_tipoAlfa = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_tipoKr = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_duttilita = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_qVer = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_qOri = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_alfU_alf1 = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_KR = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_Kw = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_regPianta = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_datiSufficienti = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_ag_progetto = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_F0_progetto = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_TcStella_progetto = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_statica_lambda = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_statica_flagSd = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_statica_flagT1 = CInt(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_statica_Sd = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_statica_T1 = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileStr.ReadLine()
                        m3d_s8_C1_statica = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_s8_H_statica = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    End If
                    ' Every branch leaves riga on the last line it consumed, so this read moves to
                    ' the next candidate key line.
                    riga = fileStr.ReadLine()
                Loop
                fileStr.Close()
                ' The success path jumps over the error label to the two secondary files.
                GoTo letturaIngombri

' Reached only from the capacity checks and the release test. It returns 0 without reading the
' Ingombri or seismic file.
fineConErrore:
                fileStr.Close()
                ritorno = 0
                Exit Sub
            End Using
        Catch ex As Exception
            ' ritorno is 0 whatever visualizzaerrore is. Only the message depends on it.
            If visualizzaerrore = 1 Then MsgBox("Errore in lettura del file STRUTTUR.STR" & vbCr & "Try: " & ex.Message, MsgBoxStyle.Exclamation, TITOLOMSG)
            ritorno = 0
            Exit Sub
        End Try

letturaIngombri:
        Try
            ' The file holds two lines per asta with a positive name, in asta order, which is the
            ' same numbering as m3d_posast. Aste with name 0 have no lines.
            Using fileIng As New System.IO.StreamReader(dirlav & "\Ingombri")
                For i = 0 To m3d_nroast - 1
                    If m3d_nomast(i) > 0 Then
                        riga = fileIng.ReadLine()
                        m3d_x1_ing(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_y1_ing(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_z1_ing(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        riga = fileIng.ReadLine()
                        m3d_x2_ing(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_y2_ing(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                        m3d_z2_ing(i) = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    End If
                Next i
                fileIng.Close()
            End Using
        Catch ex As Exception
            ' Any failure, including a missing file or a short one, zeroes the clearances of every
            ' asta, even those already read.
            For i = 0 To m3d_nroast - 1
                m3d_x1_ing(i) = 0.0#
                m3d_y1_ing(i) = 0.0#
                m3d_z1_ing(i) = 0.0#
                m3d_x2_ing(i) = 0.0#
                m3d_y2_ing(i) = 0.0#
                m3d_z2_ing(i) = 0.0#
            Next i
        End Try

        Try
            ' Scans the whole file for three tagged lines. A tag that does not appear leaves its
            ' field at its previous value.
            Using fileSis As New System.IO.StreamReader(dirlav & "\c3_datisismici.tmp")
                riga = fileSis.ReadLine()
                Do While riga IsNot Nothing
                    ' The tags are compared against the result of stringaSenzaSpazi_, not against
                    ' the raw line.
                    If InStr(VarBan.VarieBanali.stringaSenzaSpazi_(riga, 0), "|agesercizio|") > 0 Then
                        m3d_s8_ag_esercizio = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    ElseIf InStr(VarBan.VarieBanali.stringaSenzaSpazi_(riga, 0), "|foesercizio|") > 0 Then
                        m3d_s8_F0_esercizio = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    ElseIf InStr(VarBan.VarieBanali.stringaSenzaSpazi_(riga, 0), "|tc*esercizio|") > 0 Then
                        m3d_s8_TcStella_esercizio = CDbl(VarBan.VarieBanali.Valore_(riga, " "))
                    End If
                    riga = fileSis.ReadLine()
                Loop
                fileSis.Close()
            End Using
        Catch ex As Exception
            ' -1 marks service-level values that could not be read.
            m3d_s8_ag_esercizio = -1.0#
            m3d_s8_F0_esercizio = -1.0#
            m3d_s8_TcStella_esercizio = -1.0#
        End Try
    End Sub

    '
    Public Function pilastrataAsta_(ByVal nomast As Integer) As Integer
        'definisce il numero della pilastrata a cui appartiene l'asta
        'torna -1 se nn lo trova
        Dim i As Integer
        Dim j As Integer
        ' Linear scan over the pilastri. Each pilastro's names occupy m3d_conast(m3d_pilppa)
        ' through m3d_conast(m3d_pilppa + m3d_pilnra - 1). The first pilastro listing the name
        ' wins, and an empty slice never matches.
        pilastrataAsta_ = -1
        For i = 0 To m3d_pilnro - 1
            For j = m3d_pilppa(i) To (m3d_pilnra(i) + m3d_pilppa(i) - 1)
                If nomast = m3d_conast(j) Then
                    pilastrataAsta_ = i
                    Exit Function
                End If
            Next j
        Next i
    End Function

    Public Function pilastrataLunghezza_(ByVal punpil As Integer) As Double
        Dim pasta As Integer
        Dim resu As Double
        resu = 0

        ' Sums the length of every member asta, each found by name through punAstaDaNome_. With
        ' members of length 3 and 2.5, the result is 5.5.
        For pasta = m3d_pilppa(punpil) To (m3d_pilnra(punpil) + m3d_pilppa(punpil) - 1)
            resu = resu + AstaLunghezza_(punAstaDaNome_(m3d_conast(pasta)))
        Next pasta
        pilastrataLunghezza_ = resu

    End Function


    Public Function travataAsta_(ByVal nomast As Integer) As Integer
        'definisce il numero della travata a cui appartiene l'asta
        'torna -1 se nn lo trova
        Dim i As Integer
        Dim j As Integer
        ' Same scan as pilastrataAsta_, over the travi slices of m3d_conast.
        travataAsta_ = -1
        For i = 0 To m3d_trvnro - 1
            For j = m3d_trvppa(i) To (m3d_trvnra(i) + m3d_trvppa(i) - 1)
                If nomast = m3d_conast(j) Then
                    travataAsta_ = i
                    Exit Function
                End If
            Next j
        Next i
    End Function

    Public Function travataLunghezza_(ByVal puntrv As Integer) As Double
        Dim pasta As Integer
        Dim resu As Double
        resu = 0

        ' Sums the lengths of the travata's member aste, found by name, exactly as
        ' pilastrataLunghezza_ does.
        For pasta = m3d_trvppa(puntrv) To (m3d_trvnra(puntrv) + m3d_trvppa(puntrv) - 1)
            resu = resu + AstaLunghezza_(punAstaDaNome_(m3d_conast(pasta)))
        Next pasta
        travataLunghezza_ = resu

    End Function

    Public Function asta_lunghezzaElConti_di_appartenenza_(ByVal nomast As Integer) As Double
        Dim puntrv As Integer
        ' The travata is checked first, so an asta listed in both a travata and a pilastrata gets
        ' the travata length. An asta in neither gets its own length.
        puntrv = travataAsta_(nomast)
        If puntrv >= 0 Then
            ' travata trovata
            asta_lunghezzaElConti_di_appartenenza_ = travataLunghezza_(puntrv)
            Exit Function
        End If

        puntrv = pilastrataAsta_(nomast)
        If puntrv >= 0 Then
            ' pilastrata trovata
            asta_lunghezzaElConti_di_appartenenza_ = pilastrataLunghezza_(puntrv)
            Exit Function
        End If

        asta_lunghezzaElConti_di_appartenenza_ = AstaLunghezza_(punAstaDaNome_(nomast))


    End Function


    Public Function punAstaDaNome_(ByVal nomast As Integer) As Integer


        ' Returns the lowest index with a matching name, or -1. Unnamed aste share the name 0, so
        ' searching for 0 finds the first of them.
        For i As Integer = 0 To m3d_nroast - 1
            If nomast = m3d_nomast(i) Then
                Return i
            End If
        Next i

        Return -1
    End Function

    Public Function punNodoDaNome_(ByVal nomnod As Integer) As Integer


        ' Returns the lowest node index with the given name, or -1 when there is none.
        For i As Integer = 0 To m3d_nronod - 1
            If nomnod = m3d_nomnod(i) Then
                Return i
            End If
        Next i

        Return -1
    End Function

    '
    Public Sub versoreguscioX(ByVal pungus As Integer, ByVal u() As Double)
        '---------------------------------------------------------------------
        ' versore guscio X
        'definisce il versore  del guscio che va dal
        'punto corrispondente 0 al punto corrispondente 1
        'Il vettore restituito è un versore
        '
        '--------------------------------------------------------------------
        v3d.VettoriSpazio_cond.versore_da_segmento(m3d_x(m3d_pcogus(0, pungus)), m3d_y(m3d_pcogus(0, pungus)), m3d_z(m3d_pcogus(0, pungus)), m3d_x(m3d_pcogus(1, pungus)), m3d_y(m3d_pcogus(1, pungus)), m3d_z(m3d_pcogus(1, pungus)), u)

    End Sub
    Public Sub versoreguscioY(ByVal pungus As Integer, ByVal v() As Double)
        '---------------------------------------------------------------------
        'definisce il versore  del guscio che va dal
        'punto corrispondente 0 al punto corrispondente 3
        'Il vettore restituito è un versore
        '
        '--------------------------------------------------------------------
        'prodotto vettoriale v non è normalizzato
        Dim vx(0 To 2) As Double
        Dim vy(0 To 2) As Double
        ' The guscio's X and Z versors are combined with Z as the first argument of the cross
        ' product. This completes the frame from the normal and the 0→1 edge.
        versoreguscioX(pungus, vx)
        versoreguscioZ(pungus, vy)
        v3d.VettoriSpazio_cond.ProdottoVettoriale(vy, vx, v, 0)

    End Sub
    Public Sub versoreguscioZ(ByVal pungus As Integer, ByVal w() As Double)
        '---------------------------------------------------------------------------------
        'definisce il versore ortogonale al  del guscio passante per
        'il punto corrispondente 0
        'il punto corrispondente 3, il punto corrispondente 2
        'non è detto che il vettore torni orizzontale il vettore restituito è un versore
        '
        '------------------------------------------------------------------------------------
        Dim vetX(0 To 2) As Double
        Dim verY(0 To 2) As Double
        'versore verticale x punto corrispondente 0-punto corrispondente 3
        v3d.VettoriSpazio_cond.vettore_da_segmento(m3d_x(m3d_pcogus(0, pungus)), m3d_y(m3d_pcogus(0, pungus)), m3d_z(m3d_pcogus(0, pungus)), m3d_x(m3d_pcogus(1, pungus)), m3d_y(m3d_pcogus(1, pungus)), m3d_z(m3d_pcogus(1, pungus)), vetX)
        v3d.VettoriSpazio_cond.vettore_da_segmento(m3d_x(m3d_pcogus(0, pungus)), m3d_y(m3d_pcogus(0, pungus)), m3d_z(m3d_pcogus(0, pungus)), m3d_x(m3d_pcogus(2, pungus)), m3d_y(m3d_pcogus(2, pungus)), m3d_z(m3d_pcogus(2, pungus)), verY)
        'prodotto vettoriale w non è normalizzato
        v3d.VettoriSpazio_cond.ProdottoVettoriale(vetX, verY, w, 0)
        v3d.VettoriSpazio_cond.VersoreDaVettore(w)

    End Sub

    Public Function inclinazioguscioZ_(ByVal pungus As Integer) As Double
        '----------------------------------------------------------------------------
        'restituisce l'angolo di cui gira l'asta z
        'rispetto alla verticale
        'l'angolo è restituito in gradi centesimali
        '
        '------------------------------------------------------------------------------
        Dim ver(0 To 2) As Double
        ' The inclination is that of the guscio normal, as measured by inclinazione_vettore_.
        versoreguscioZ(pungus, ver)
        inclinazioguscioZ_ = v3d.VettoriSpazio_cond.inclinazione_vettore_(ver)
    End Function

    Public Function pungusDaLatoSuAsta_(ByVal punast As Integer) As Integer
        'la funzione restituisce il puntatore all'elemento guscio in
        'cui il lato dell'asta è contenuto, ed è compreso nella circingerenza del guscio
        'torna -1 se nn lo trova
        For pungus As Integer = 0 To m3d_nrogus - 1
            If punveGuscioDaPuncor_(pungus, m3d_punco1(punast)) <> -1 AndAlso _
                punveGuscioDaPuncor_(pungus, m3d_punco2(punast)) <> -1 Then
                Return pungus
            End If
        Next pungus

        Return -1
    End Function


    Public Function punveGuscioDaPuncor_(ByVal pungus As Integer, ByVal puncor As Integer) As Integer
        'la funzione restituisce il puntatore del
        'elemento corrispondente del guscio associato al puntatore guscio appartenente
        'a pungus,torna -1 in caso di errore
        '----------------------------------------------------------------------------
        'nb
        'per puntatore guscio si intende  la successione dei valori che punscor
        'assume all'interno di un guscio:(0) figura il primo elemento corrispondente del guscio,
        ', (3) il secondo elemento corrispondente, (1) il terzo, (2) il quarto
        '------------------------------------------------------------------------------
        Dim punveguscio As Integer
        ' Returns the first corner slot 0..3 holding puncor, or -1 when the coordinate is not a
        ' corner of that guscio.
        For punveguscio = 0 To 3
            If puncor = m3d_pcogus(punveguscio, pungus) Then
                punveGuscioDaPuncor_ = punveguscio
                Exit Function
            End If
        Next punveguscio
        punveGuscioDaPuncor_ = -1

    End Function
    '
    Public Function nomeNodoDaPunCor_(ByVal PunCor As Integer, Optional ByRef ritorno As Integer = 1) As Integer
        'la funzione restituisce il nome del nodo al quale è associato un elemento corrispondente
        'in caso d'errore ritorno vale 0
        nomeNodoDaPunCor_ = m3d_nomnod(PunNodoDaPunCor_(PunCor, ritorno))

    End Function
    '
    '
    Public Function PunNodoDaPunCor_(ByVal PunCor As Integer, Optional ByRef ritorno As Integer = 1) As Integer
        'la funzione restituisce il numero o puntatore all'elemento nodo al quale è associato
        'un elemento corrispondente, ovvero al quale è applicato un carico
        'In caso di errore ritorno vale 0 e viene restituito 0
        ritorno = 1
        ' On a miss the loop falls through and the function keeps its default Integer value 0.
        ' ritorno = 0 is then the only signal of failure.
        For lnr As Integer = 0 To m3d_nronod - 1
            If PunCor = m3d_punnod(lnr) Then
                PunNodoDaPunCor_ = lnr
                Exit Function
            End If
        Next lnr
        ritorno = 0
    End Function

    '
    '
    Public Sub VersoriSistemaLocaleAsta(ByVal Punast As Integer, Optional ByVal orientam As Double = 0.0R, Optional ByVal versX() As Double = Nothing, Optional ByVal versY() As Double = Nothing, Optional ByVal versZ() As Double = Nothing)
        '----------------------------------------------------------------------------------------------------------
        '
        'Descrizione
        '-----------
        'definisce il sistema di riferimento locale all asta indicata
        '
        'Commento
        '--------
        'Asta verticale:
        'l'asse x coincide con verso globale  x negativo
        'l'asse y coincide con verso globale  y
        'l'asse z coincide con verso globale  z

        'asta obliqua:
        'l'asse x è parallelo all'asta con verso dalla prima alla seconda
        'l'asse y è ortogonale all'asse x  Possibilmente coincidente con il PIANO GLOBALE  Y-Z quindi se
        'la configurazione lo permette y risulterà parallele al piano verticale invertito
        'l'asse z è trovato                        facendo il   prodotto vettoriale di x per y,  l'asse x e l'asse z saranno paralleli al
        'piano verticale invertito

        'asta orizzontale:
        'l'asse x è parallelo all'asta x con verso dalla prima  alla seconda
        'l'asse y è ottenuto facendo il prodotto vettoriale tra un vettore verticale w e l'asse x dell'asta.
        'La scelta del vettore verticale w è fatta in modo da garantire l'ortogonalità dell'asse y con il piano locale Y-Z.
        'In questo modo l'asse y è parallelo al piano verticale invertito
        '
        'l'asse z è ottenuto facendo il prodotto vettoriale tra l'asse x e l'asse y, per avere l'asse z parallelo
        'al piano verticale invertito

        'In presenza di orientamento assegnato viene determinata la rotazione
        'che sarà effettuata in senso orario

        '-----------------------------------------------------------------------------------------------------------

        Dim versore_tmp(0 To 2) As Double
        Dim vet_y(0 To 2) As Double
        Dim vet_z(0 To 2) As Double
        Dim vettore_tmp(0 To 2) As Double
        Dim versore_norm_orizz(0 To 2) As Double


        ' Axis vector from end 1 to end 2, not yet normalised. The vertical, horizontal and
        ' oblique cases below build Y and Z from it.
        versore_tmp(0) = m3d_x(m3d_punco2(Punast)) - m3d_x(m3d_punco1(Punast))
        versore_tmp(1) = m3d_y(m3d_punco2(Punast)) - m3d_y(m3d_punco1(Punast))
        versore_tmp(2) = m3d_z(m3d_punco2(Punast)) - m3d_z(m3d_punco1(Punast))

        ' Vertical case, with Y = (0, -1, 0) × axis and Z = (0, -1, 0). Taking the first argument
        ' of the cross product as the left factor, an axis of (0, 0, 3) gives X (0, 0, 1), Y (-1,
        ' 0, 0) and Z (0, -1, 0), and X × Y = Z.
        If AstaVerticale_(Punast) = 1 Then
            'caso verticale
            vet_z(0) = 0.0#
            vet_z(1) = -1.0#
            vet_z(2) = 0.0#
            v3d.VettoriSpazio_cond.ProdottoVettoriale(vet_z, versore_tmp, vet_y, 0)
        Else
            ' Horizontal uses an absolute test on the z difference. Y stays global up (0, 0, 1)
            ' and Z = axis × Y. An axis of (4, 0, 0) gives X (1, 0, 0), Y (0, 0, 1) and Z (0, -1,
            ' 0).
            If System.Math.Abs(versore_tmp(2)) < NULLOLOC_geometria Then
                'caso orrizzontale
                vet_y(0) = 0.0#
                vet_y(1) = 0.0#
                vet_y(2) = 1.0#
                v3d.VettoriSpazio_cond.ProdottoVettoriale(versore_tmp, vet_y, vet_z, 0)
            Else
                'caso obliquo
                versore_norm_orizz(0) = versore_tmp(0)
                versore_norm_orizz(1) = versore_tmp(1)
                versore_norm_orizz(2) = 0.0#
                v3d.VettoriSpazio_cond.ProdottoVettoriale(versore_norm_orizz, versore_tmp, vet_z, 0)
                v3d.VettoriSpazio_cond.ProdottoVettoriale(vet_z, versore_tmp, vet_y, 0)

            End If
        End If

        ' All three vectors are normalised only after the case logic, so the cross products above
        ' work on raw lengths.
        v3d.VettoriSpazio_cond.VersoreDaVettore(versore_tmp)
        v3d.VettoriSpazio_cond.VersoreDaVettore(vet_y)
        v3d.VettoriSpazio_cond.VersoreDaVettore(vet_z)

        'devo invertire
        If versore_tmp(2) < 0.0# Then
            v3d.VettoriSpazio_cond.InvertiVersoVettoreSpazio(vet_y)
            v3d.VettoriSpazio_cond.InvertiVersoVettoreSpazio(vet_z)
        End If

        ' orientam is in degrees. With θ in radians, Y' = cosθ·Y + sinθ·Z and Z' = -sinθ·Y +
        ' cosθ·Z, so at 90° Y' is the old Z and Z' is minus the old Y. X is never rotated.
        If Math.Abs(orientam) > NULLOLOC_geometria Then
            'in caso di orientamento > 1e-7 una rotazione oraria del sistema
            'le coordinate rimangono invariate
            orientam = orientam * Math.PI / 180.0#
            v3d.VettoriSpazio_cond.somma_con_moltiplicatori(vet_y, Math.Cos(orientam), vet_z, Math.Sin(orientam), vettore_tmp)
            v3d.VettoriSpazio_cond.somma_con_moltiplicatori(vet_y, -Math.Sin(orientam), vet_z, Math.Cos(orientam), versore_norm_orizz)
            ' Both results go to scratch vectors first and are copied back only afterwards, so Z'
            ' is built from the unrotated Y.
            v3d.VettoriSpazio_cond.Copia(vettore_tmp, vet_y, 0)
            v3d.VettoriSpazio_cond.Copia(versore_norm_orizz, vet_z, 0)
        End If

        ' Only the output arrays the caller supplies are filled. Passing Nothing skips that axis.
        If Not (versX Is Nothing) Then
            v3d.VettoriSpazio_cond.Copia(versore_tmp, versX, 0)
        End If
        If Not (versY Is Nothing) Then
            v3d.VettoriSpazio_cond.Copia(vet_y, versY, 0)
        End If
        If Not (versZ Is Nothing) Then
            v3d.VettoriSpazio_cond.Copia(vet_z, versZ, 0)
        End If


    End Sub

    '
    Public Function AstaLunghezza_(ByVal punast As Integer) As Double
        ' Euclidean distance between the two end coordinates. Ends at (0, 0, 0) and (3, 4, 12)
        ' give 13.
        AstaLunghezza_ = System.Math.Sqrt((m3d_x(m3d_punco1(punast)) - m3d_x(m3d_punco2(punast))) ^ 2 + _
                                  (m3d_y(m3d_punco1(punast)) - m3d_y(m3d_punco2(punast))) ^ 2 + _
                                  (m3d_z(m3d_punco1(punast)) - m3d_z(m3d_punco2(punast))) ^ 2)
    End Function
    '
    Public Function AstaProiezioneXY_(ByVal punast As Integer) As Double

        ' Plan length, which ignores z. For the same ends, (0, 0, 0) and (3, 4, 12), it gives 5.
        AstaProiezioneXY_ = System.Math.Sqrt((m3d_x(m3d_punco1(punast)) - m3d_x(m3d_punco2(punast))) ^ 2 + _
                             (m3d_y(m3d_punco1(punast)) - m3d_y(m3d_punco2(punast))) ^ 2)
    End Function

    '
    Public Function astaInclinazione_(ByVal punast As Integer) As Double
        '----------------------------------------------------------------------------
        'restituisce l'angolo di cui gira l'asta
        'rispetto alla verticale
        'l'angolo è restituito in gradi centesimali
        '
        '------------------------------------------------------------------------------

        Dim ver(0 To 2) As Double

        ' The raw vector from end 1 to end 2 is passed unnormalised to inclinazione_vettore_,
        ' which sets the unit of the angle.
        v3d.VettoriSpazio_cond.vettore_da_segmento(m3d_x(m3d_punco1(punast)), m3d_y(m3d_punco1(punast)), m3d_z(m3d_punco1(punast)), m3d_x(m3d_punco2(punast)), m3d_y(m3d_punco2(punast)), m3d_z(m3d_punco2(punast)), ver)
        astaInclinazione_ = v3d.VettoriSpazio_cond.inclinazione_vettore_(ver)

    End Function
    Public Function AstaVerticale_(ByVal punast As Integer) As Integer
        '
        'la funzione restituisce 0 se l'asta puntata dal
        'puntatore punast non è verticale
        'La funzione restituisce 1 in caso l'asta puntata dal
        'puntatore punast  sia verticale
        'viene assunto verticale una asta che presenta uno scostamento inferiore
        'lo 0.010  % della sua stessa lunghezza lungo x
        '
        '--------------------------------------------------------------------------------
        Dim lun As Double
        '
        lun = AstaLunghezza_(punast)
        ' A zero-length asta is reported as not vertical, which also avoids dividing by zero
        ' below.
        If lun < NULLOLOC_geometria Then
            Return 0
        End If
        ' Ratio test. With a length of 100, a projection of 0.005 gives 5e-5 and counts as
        ' vertical, while a projection of 0.02 gives 2e-4 and does not.
        If AstaProiezioneXY_(punast) / lun < M3VERA Then
            'true
            AstaVerticale_ = 1
            Exit Function
        Else
            'false
            AstaVerticale_ = 0
            Exit Function
        End If

    End Function
    Public Function coordnataLineaCostruzione_(ByVal punCor As Integer) As Integer
        '---------------------------------------------------------------------------
        '
        'la funzione restituisce 1 se la cordinzata appartenente all'elemento corrispondente
        'di puntatore "puncor" è una
        'linea di costruzione cioè se la coordinata è maggiore di 9000
        'La funzione restituisce 0 se la coordinata non è maggiore di 9000
        '--------------------------------------------------------------------------------

        If System.Math.Abs(m3d_x(punCor)) > 9000.0# Or System.Math.Abs(m3d_y(punCor)) > 9000# Or System.Math.Abs(m3d_z(punCor)) > 9000# Then
            coordnataLineaCostruzione_ = 1
        Else
            coordnataLineaCostruzione_ = 0
        End If
    End Function
    '
    '
    Public Function lineaDiCostruzione_(ByVal punLin As Integer) As Integer
        '--------------------------------------------------------------------------------
        'la funzione  restituisce 1 se l'asta di costruzione
        'è una linea di costruzione ( colore =10)
        'la funzione restituisce 0 se l'asta di costruzione
        'non è una linea di costruzione   ( colore <> 10 )
        '-------------------------------------------------------------------------------
        '
        lineaDiCostruzione_ = 0
        ' Decided only by the colour of the asta at pointer punLin, where 10 means construction
        ' line.
        If m3d_colast(punLin) = 10 Then
            lineaDiCostruzione_ = 1
        End If
    End Function

End Class
