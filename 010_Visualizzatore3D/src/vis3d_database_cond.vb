' Keeps a 3D scene in module-level arrays: extrusions that point to 2D cross-sections, each
' section made of closed contours of (Z, Y) vertices with an optional arc radius per vertex. The
' section builders fill a slot index chosen by the caller, and some then shift the coordinates so
' that a chosen point becomes the origin. vis3d_db_50_sezione_puntatore_ either reuses an
' identical section or reserves the next slot, and vis3d_db_50_estruso_inserisci appends
' extrusions that refer to sections by index. Every procedure shares the same globals, and the
' counters for extrusions, sections, contours and vertices bound every loop. The save routine
' writes one keyed record per value through SalvaDatoFile, and the load routine passes every line
' to the recordfiledatAssegna_ matchers. Failures are reported with MsgBox and by setting ritorno
' to 0.
Option Strict Off
Option Explicit On
Imports Visualizzatore3D.VarBan.VarieBanali
Imports Visualizzatore3D.v2d.op_vett_piani_cond


''' <summary>
''' Module state is global: any caller can read or change these arrays directly, so the counters
''' must be kept consistent with the slots actually filled.
''' </summary>
Module Vis3d_database_cond


    '========================================================
    '=== dichiarazioni delle variabili globali 

    Public Const VIS3D_DB_TITOLPROG As String = "VISUALIZZATORE 3D"
    ''' <summary>
    ''' Tolerance used only when two sections are compared vertex by vertex; coordinates and radii
    ''' that differ by no more than 1e-7 count as equal.
    ''' </summary>
    Private Const NULLOLOC_generico As Double = 0.0000001
    ''' <summary>
    ''' Smallest accepted size for diameters, sides, radii and apertures in the builders; any value
    ''' below 0.0001 is rejected as bad data.
    ''' </summary>
    Private Const NULLOLOC_geometria As Double = 0.0001 ' = spessore qualsiasi parete


    ' costanti

    Public Const VIS3D_DB_30_RELEASE_QUEST_FILE As Double = 1.0
    ''' <summary>
    ''' VB array bounds are inclusive, so arrays declared with this bound have 1001 slots (0..1000),
    ''' but the insert routine refuses a new extrusion once 1000 are stored.
    ''' </summary>
    Public Const VIS3D_DB_30_MAXESTRUSI = 1000
    ''' <summary>
    ''' Section arrays have slots 0..50; vis3d_db_50_sezione_puntatore_ stops handing out new slots
    ''' when 50 sections are registered, and the explicit builders accept indices 0..49.
    ''' </summary>
    Public Const VIS3D_DB_30_MAXSEZIONI = 50
    ''' <summary>
    ''' Contour dimension 0..10; the retry loop in vis3d_db_50_salvadatabas_conattesa and the
    ''' edge-point code in the triangle builder also use this value (10) as a number.
    ''' </summary>
    Public Const VIS3D_DB_30_MAXCONTORNI = 10
    ''' <summary>
    ''' Vertex dimension 0..200; the generic and polyline builders reject more than 200 vertices per
    ''' contour.
    ''' </summary>
    Public Const VIS3D_DB_30_MAXVERTICI = 200

    '  variabili

    Public vis3d_db_34_origine As String   ' identifica il programma che ha chiamato il visualizzatore 3d


    ''' <summary>
    ''' The three view values are set by vis3d_db_50_reset and are written to and read back from the
    ''' file. They are not used for drawing anywhere in this module.
    ''' </summary>
    Public vis3d_db_31_visual_alfa As Double                  ' angolo in x-y durante la visualizzazione
    Public vis3d_db_31_visual_beta As Double                  ' angolo in x-z durante la visualizzazione
    Public vis3d_db_31_visual_dist As Double                  ' distanza X-X1

    ''' <summary>
    ''' Count of stored extrusions: valid entries are indices 0..numero-1, and save, insert and
    ''' reset all go by this count, not by the array size.
    ''' </summary>
    Public vis3d_db_31_estrusi_numero As Integer             ' numero di estrusi
    ''' <summary>
    ''' Kind of extrusion as passed by the caller; the insert routine stores 0 when none is given.
    ''' </summary>
    Public vis3d_db_31_estrusi_tipo(VIS3D_DB_30_MAXESTRUSI) As Integer        '1 = estruso da sezione unica / anche sezione comune / 2 = estruso con forma sezione da entrambe le parti
    ''' <summary>
    ''' Index into the section arrays for the first section; the insert routine does not check that
    ''' the section exists.
    ''' </summary>
    Public vis3d_db_31_estrusi_punse1(VIS3D_DB_30_MAXESTRUSI) As Integer      'puntatore alla 1 sezione da estrudere
    ''' <summary>
    ''' Second section index; the insert routine stores -1 when the caller gives none.
    ''' </summary>
    Public vis3d_db_31_estrusi_punse2(VIS3D_DB_30_MAXESTRUSI) As Integer      'puntatore alla 2 sezione da estrudere
    Public vis3d_db_31_estrusi_orient(VIS3D_DB_30_MAXESTRUSI) As Double       'orientazione l'angolo di rotazione in x-yprima dell'estrusione
    Public vis3d_db_31_estrusi_colini(VIS3D_DB_30_MAXESTRUSI) As Integer      'colore iniziale
    Public vis3d_db_31_estrusi_colfin(VIS3D_DB_30_MAXESTRUSI) As Integer      'intero colore finale
    Public vis3d_db_31_estrusi_collat(VIS3D_DB_30_MAXESTRUSI) As Integer      'intero colore laterale prima e seconda sez.
    Public vis3d_db_31_estrusi_descri(VIS3D_DB_30_MAXESTRUSI) As String        'descrizione estruso
    ''' <summary>
    ''' Each extrusion has three points of three components (index 0..2). coord3 is zeroed when the
    ''' caller gives no third point.
    ''' </summary>
    Public vis3d_db_31_estrusi_coord1(VIS3D_DB_30_MAXESTRUSI, 2) As Double ' coordinate punto iniziale
    Public vis3d_db_31_estrusi_coord2(VIS3D_DB_30_MAXESTRUSI, 2) As Double
    Public vis3d_db_31_estrusi_coord3(VIS3D_DB_30_MAXESTRUSI, 2) As Double
    ''' <summary>
    ''' Two rotation values per extrusion: index 0 receives the rotaz*_Z argument and index 1 the
    ''' rotaz*_Y argument.
    ''' </summary>
    Public vis3d_db_31_estrusi_rotaz1(VIS3D_DB_30_MAXESTRUSI, 1) As Double ' iziale: 0 = rot.z   1= rot.y
    Public vis3d_db_31_estrusi_rotaz2(VIS3D_DB_30_MAXESTRUSI, 1) As Double ' finale: dove rot.z è lma rotazione in xy e rot.y è lma rotazione lungo z

    ''' <summary>
    ''' Count of registered sections: slots 0..numero-1 are saved, compared for duplicates and
    ''' counted. The builders can still write to higher slots without changing this count.
    ''' </summary>
    Public vis3d_db_31_sezioni_numero As Integer = 0           ' numero di sezioni memorizzate
    Public vis3d_db_31_sezioni_descr(VIS3D_DB_30_MAXSEZIONI) As String          'descrizione della sezione
    ''' <summary>
    ''' These three tuning values are not written to the saved file, so each run starts from these
    ''' defaults unless other code changes them.
    ''' </summary>
    Public vis3d_db_34_curvi_maxdimen As Double = 10.0        ' lunghezza massima dei lati nei materiali curvi
    Public vis3d_db_34_curvi_maxconci As Integer = 50         ' nro. massimo dei conci di tubo
    Public vis3d_db_34_curvi_minconci As Integer = 10         ' nro. minimo dei conci
    ''' <summary>
    ''' Type tag written by each builder ("POLIGONO", "CASSONE", "GENERICA", ...). Sections with
    ''' different tags are never equal, even when their geometry matches.
    ''' </summary>
    Public vis3d_db_31_sezioni_tipo(VIS3D_DB_30_MAXSEZIONI) As String         ' identifica la sezione come piana o curva,..., cassone , circolare ecc
    ''' <summary>
    ''' Number of used contours for a section; a two-contour section such as CASSONE or
    ''' TUBO_CIRCOLARE stores the outer outline in contour 0 and the inner one in contour 1.
    ''' </summary>
    Public vis3d_db_31_sezioni_nroCon(VIS3D_DB_30_MAXSEZIONI) As Integer        ' numero di contorni possibili
    ''' <summary>
    ''' Number of vertices in each contour; vertices 0..nroVer-1 are used and the contour closes
    ''' from the last vertex back to vertex 0.
    ''' </summary>
    Public vis3d_db_31_sezioni_nroVer(VIS3D_DB_30_MAXSEZIONI, VIS3D_DB_30_MAXCONTORNI) As Integer   ' numero di vertici
    Public vis3d_db_31_sezioni_Zver(VIS3D_DB_30_MAXSEZIONI, VIS3D_DB_30_MAXCONTORNI, VIS3D_DB_30_MAXVERTICI) As Double ' la Z del vertice iesimo
    Public vis3d_db_31_sezioni_Yver(VIS3D_DB_30_MAXSEZIONI, VIS3D_DB_30_MAXCONTORNI, VIS3D_DB_30_MAXVERTICI) As Double ' la Y del vertice iesimo
    ''' <summary>
    ''' In the builders here, a nonzero radius sits on the vertex that starts an edge lying on the
    ''' circle; straight edges get 0, and the inner tube contour gets a negative value.
    ''' </summary>
    Public vis3d_db_31_sezioni_Rver(VIS3D_DB_30_MAXSEZIONI, VIS3D_DB_30_MAXCONTORNI, VIS3D_DB_30_MAXVERTICI) As Double ' vale 0 per tratto rettilineo, >0 convesso

    '================================================================================
    '==== funzioni e subroutine inserite in questo modulo

    Public Sub vis3d_db_50_salvadatabas_conattesa(nomfil As String, ByRef ritorno As Integer)
        ' efor counts failed attempts, and ricodis is passed as the "show error" flag to the save
        ' routine; it starts at 0 so that early failures stay silent.
        Dim efor As Integer, tentativi As Integer
        Dim ricodis As Integer = 0
        ' The save routine sets ritorno to 1 again on each attempt, so after the loop it holds the
        ' result of the last attempt only.
        ritorno = 1
        efor = 0
        ' With Option Strict Off the literal 1 converts to True, so the loop ends only through
        ' Exit Sub on success or Exit While after too many attempts.
        While (1)
            ' Each attempt rewrites the whole file from the start, because the save routine opens
            ' a new StreamWriter on nomfil every time.
            vis3d_db_50_salvadatabase(nomfil, ritorno, ricodis)
            If ritorno = 1 Then Exit Sub
            ' After the tenth silent failure (efor = 9) the flag is set, so only the next attempt
            ' can show the error box. Trace: attempts run with efor 0..10, which is 11 in all, and
            ' only the 11th can show a message.
            If efor = 9 Then ricodis = 1
            ' Waits between attempts through pausa_processo with the value 100.0, so a file
            ' briefly held by another process can be retried.
            pausa_processo(100.0)
            efor += 1
            ' The limit reuses the contour constant (10): the loop exits once efor reaches 11.
            If efor > VIS3D_DB_30_MAXCONTORNI Then Exit While
        End While
        ' Reached only when every attempt failed; it shows the attempt counter, which is 11 at
        ' this point.
        MsgBox(CStr(efor))
    End Sub

    '=======================================================
    Public Sub vis3d_db_50_salvadatabase(nomfil As String, ByRef ritorno As Integer, Optional visualizzaerrore As Integer = 1)
        ' punesrt walks the extrusions and punest2 their coordinate or rotation components;
        ' ritorno2 and numerover are declared but not used below.
        Dim punesrt As Integer, punest2 As Integer, ritorno2 As Integer, numerover As Integer
        Dim punser As Integer, puncon As Integer, punver As Integer

        '   la ritorno viene settata a zero se ci sono errori di scrittura
        ritorno = 1
        ' Any exception from opening or writing the file lands in the Catch, so a half-written
        ' file can remain on disk while ritorno becomes 0.
        Try
            ' StreamWriter(path) creates the file or overwrites an existing one, and the Using
            ' block closes it even when an exception is thrown.
            Using sw As New System.IO.StreamWriter(nomfil)

                ' scrivo le informazioni generali dell'archivio
                sw.WriteLine(Vis3d_db_52_salvaFilePrimaRiga_("file_vis3d", "non_presente", "non_presente", VIS3D_DB_30_RELEASE_QUEST_FILE))
                '   visualizzazione
                SalvaDatoFile(sw, vis3d_db_31_visual_alfa, "visual_alfa", "")
                ' The header line goes first; then each value is written with a key, and the
                ' counts come before their arrays so the records follow the same nesting as the
                ' data.
                SalvaDatoFile(sw, vis3d_db_31_visual_beta, "visual_beta", "")
                SalvaDatoFile(sw, vis3d_db_31_visual_dist, "visual_dist", "")
                '   estrusi
                SalvaDatoFile(sw, vis3d_db_31_estrusi_numero, "estrusi_numero", "")
                ' Only the used extrusions 0..numero-1 are written; with numero = 0 the loop body
                ' does not run and only the count is saved.
                For punesrt = 0 To vis3d_db_31_estrusi_numero - 1
                    ' Str() puts a leading space before a non-negative number, so the key for
                    ' extrusion 3 is "estrusi_tipo 3", and the two-index coordinate keys look like
                    ' "estrusi_coord1 3 0".
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_tipo(punesrt), "estrusi_tipo" & Str(punesrt), "")
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_punse1(punesrt), "estrusi_punse1" & Str(punesrt), "")
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_punse2(punesrt), "estrusi_punse2" & Str(punesrt), "")
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_orient(punesrt), "estrusi_orient" & Str(punesrt), "")
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_colini(punesrt), "estrusi_colini" & Str(punesrt), "")
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_colfin(punesrt), "estrusi_colfin" & Str(punesrt), "")
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_collat(punesrt), "estrusi_collat" & Str(punesrt), "")
                    SalvaDatoFile(sw, vis3d_db_31_estrusi_descri(punesrt), "estrusi_descri" & Str(punesrt), "")
                    ' Three components for each of the three points; the inner loop bound matches
                    ' the second array dimension (0..2).
                    For punest2 = 0 To 2
                        SalvaDatoFile(sw, vis3d_db_31_estrusi_coord1(punesrt, punest2), "estrusi_coord1" & Str(punesrt) & Str(punest2), "")
                        SalvaDatoFile(sw, vis3d_db_31_estrusi_coord2(punesrt, punest2), "estrusi_coord2" & Str(punesrt) & Str(punest2), "")
                        SalvaDatoFile(sw, vis3d_db_31_estrusi_coord3(punesrt, punest2), "estrusi_coord3" & Str(punesrt) & Str(punest2), "")
                    Next
                    ' Two rotation components per extrusion, matching the 0..1 second dimension of
                    ' rotaz1 and rotaz2.
                    For punest2 = 0 To 1
                        SalvaDatoFile(sw, vis3d_db_31_estrusi_rotaz1(punesrt, punest2), "estrusi_rotaz1" & Str(punesrt) & Str(punest2), "")
                        SalvaDatoFile(sw, vis3d_db_31_estrusi_rotaz2(punesrt, punest2), "estrusi_rotaz2" & Str(punesrt) & Str(punest2), "")
                    Next
                Next

                '  sezioni
                SalvaDatoFile(sw, vis3d_db_31_sezioni_numero, "sezioni_numero", "")
                ' Sections are saved in the same nested order they are stored in: section, then
                ' its contours, then that contour's vertices, each count written before the items
                ' it bounds.
                For punser = 0 To vis3d_db_31_sezioni_numero - 1
                    SalvaDatoFile(sw, vis3d_db_31_sezioni_descr(punser), "sezioni_descr" & Str(punser), "")
                    SalvaDatoFile(sw, vis3d_db_31_sezioni_tipo(punser), "sezioni_tipo" & Str(punser), "")
                    SalvaDatoFile(sw, vis3d_db_31_sezioni_nroCon(punser), "sezioni_nroCon" & Str(punser), "")
                    ' The per-section contour count bounds this loop, so contours beyond nroCon
                    ' are left out of the file even if the arrays still hold old data there.
                    For puncon = 0 To vis3d_db_31_sezioni_nroCon(punser) - 1
                        SalvaDatoFile(sw, vis3d_db_31_sezioni_nroVer(punser, puncon), "sezioni_nroVer" & Str(punser) & Str(puncon), "")
                        ' Three records per vertex (Z, Y and radius), with keys that carry the
                        ' section, contour and vertex indices, e.g. "sezioni_ZVer 2 0 5".
                        For punver = 0 To vis3d_db_31_sezioni_nroVer(punser, puncon) - 1
                            SalvaDatoFile(sw, vis3d_db_31_sezioni_Zver(punser, puncon, punver), "sezioni_ZVer" & Str(punser) & Str(puncon) & Str(punver), "")
                            SalvaDatoFile(sw, vis3d_db_31_sezioni_Yver(punser, puncon, punver), "sezioni_YVer" & Str(punser) & Str(puncon) & Str(punver), "")
                            SalvaDatoFile(sw, vis3d_db_31_sezioni_Rver(punser, puncon, punver), "sezioni_RVer" & Str(punser) & Str(puncon) & Str(punver), "")
                        Next
                    Next
                Next
                sw.Close()
            End Using

        Catch ex As Exception
            ' Only a flag value of 1 shows the box; vis3d_db_50_salvadatabas_conattesa passes 0 to
            ' stay silent during its retries.
            If visualizzaerrore = 1 Then
                MsgBox("Errore in scrittura del file " & nomfil & Chr(13) & "Messaggio: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            End If
            ' A failed write is reported to the caller only through ritorno = 0.
            ritorno = 0
        End Try
    End Sub
    '========================================================
    Public Sub vis3d_db_50_leggidatabase(nomfil As String, ByRef ritorno As Integer, Optional visualizzaerrore As Integer = 1)
        ' riga starts as an empty string rather than Nothing so that the loop test passes on the
        ' first pass.
        Dim riga As String = ""
        ' The load does not clear the counts or arrays first: values missing from the file keep
        ' what the globals already held, so vis3d_db_50_reset is needed beforehand for a clean
        ' load.
        ritorno = 1
        Try
            ' A missing or unreadable file raises an exception inside the Try, which ends the
            ' whole load with ritorno = 0; values already assigned stay in place.
            Using sr As New System.IO.StreamReader(nomfil)

                ' ReadLine returns Nothing at end of file; that Nothing is still passed to the
                ' matchers once before the loop test ends the loop.
                While Not (riga Is Nothing)

                    ' Each line is tried against the keys in a fixed order; the first matcher that
                    ' returns 1 consumes the line, and a line no key accepts is skipped.
                    riga = sr.ReadLine
                    ' Scalar fields are passed ByRef so that the matcher can assign the parsed
                    ' value directly into the global.
                    If recordfiledatAssegna_(riga, vis3d_db_31_visual_alfa, "visual_alfa") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_visual_beta, "visual_beta") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_visual_dist, "visual_dist") = 1 Then Continue While
                    '   ESTRUSI
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_numero, "estrusi_numero") = 1 Then Continue While
                    ' Array overloads receive the whole array and only the key prefix, so the
                    ' index written after the key in the file decides which element is filled.
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_tipo, "estrusi_tipo") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_punse1, "estrusi_punse1") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_punse2, "estrusi_punse2") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_orient, "estrusi_orient") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_colini, "estrusi_colini") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_colfin, "estrusi_colfin") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_collat, "estrusi_collat") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_descri, "estrusi_descri") = 1 Then Continue While
                    ' Two-index arrays are passed whole in the same way; the coordinate keys carry
                    ' both indices, as written by the save routine.
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_coord1, "estrusi_coord1") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_coord2, "estrusi_coord2") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_coord3, "estrusi_coord3") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_rotaz1, "estrusi_rotaz1") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_estrusi_rotaz2, "estrusi_rotaz2") = 1 Then Continue While
                    '   SEZIONI
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_numero, "sezioni_numero") = 1 Then Continue While
                    ' The section records are matched the same way. The count records are read
                    ' like any other line, so the count ends up as whatever value the file holds
                    ' for it.
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_descr, "sezioni_descr") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_tipo, "sezioni_tipo") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_nroCon, "sezioni_nroCon") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_nroVer, "sezioni_nroVer") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_Zver, "sezioni_ZVer") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_Yver, "sezioni_YVer") = 1 Then Continue While
                    If recordfiledatAssegna_(riga, vis3d_db_31_sezioni_Rver, "sezioni_RVer") = 1 Then Continue While
                End While

            End Using
        Catch ex As Exception
            ' Same error display rule as the save: the box appears only when the flag is 1.
            If visualizzaerrore = 1 Then
                MsgBox("Errore in lettura del file " & nomfil & Chr(13) & "Messaggio: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            End If
            ' ritorno = 0 tells the caller that the load stopped partway; the globals may hold a
            ' mix of old and new data.
            ritorno = 0
        End Try
    End Sub
    '========================================================
    Public Sub vis3d_db_50_reset(Optional alfa As Double = 30.0, Optional beta As Double = 30.0, Optional dist As Double = 5.0, Optional origine As String = "non_definito")
        ' questa subroutine resetta i valori della visuale e resetta i valori della presenza delle sezioni
        vis3d_db_31_visual_alfa = alfa
        vis3d_db_31_visual_beta = beta
        vis3d_db_31_visual_dist = dist

        vis3d_db_34_origine = origine
        ' Only the counters are zeroed: old extrusion and section data stays in the arrays but is
        ' ignored, because every loop goes by these counts.
        vis3d_db_31_estrusi_numero = 0
        vis3d_db_31_sezioni_numero = 0
    End Sub

    '========================================================
    Public Sub vis3d_db_50_estruso_inserisci(punse1 As Integer, orient As Double, p0() As Double, p1() As Double, collat As Integer,
                                             descrizione As String, ByRef ritorno As Integer,
                                             Optional punse2 As Integer = -1, Optional colini As Integer = 1,
                                             Optional colfin As Integer = 1, Optional rotaz0_Z As Double = 0.0,
                                             Optional rotaz0_Y As Double = 0.0,
                                             Optional rotaz1_Z As Double = 0.0, Optional rotaz1_Y As Double = 0.0,
                                             Optional tipo As Integer = 0, Optional p2() As Double = Nothing)

        ' p0 and p1 must each have at least three elements (indices 0..2); p2 is optional and,
        ' when Nothing, its slot is filled with zeros.
        Dim i As Integer

        ' ritorno stays 1 unless the table is full.
        ritorno = 1
        ' With 1000 stored extrusions the next index would be 1000; the check refuses it and
        ' leaves the existing entries untouched.
        If vis3d_db_31_estrusi_numero >= VIS3D_DB_30_MAXESTRUSI Then
            MsgBox("E' stato raggiunto il numero massimo di estrusi (" & VIS3D_DB_30_MAXESTRUSI & ").",
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' The count is raised first, so the new record is written at index numero-1. Example: with
        ' 4 stored extrusions the count becomes 5 and the data goes into slot 4.
        vis3d_db_31_estrusi_numero += 1
        ' The section indices are stored without checking that they are below
        ' vis3d_db_31_sezioni_numero or that the slot was built.
        vis3d_db_31_estrusi_punse1(vis3d_db_31_estrusi_numero - 1) = punse1
        vis3d_db_31_estrusi_punse2(vis3d_db_31_estrusi_numero - 1) = punse2
        vis3d_db_31_estrusi_orient(vis3d_db_31_estrusi_numero - 1) = orient
        vis3d_db_31_estrusi_collat(vis3d_db_31_estrusi_numero - 1) = collat
        vis3d_db_31_estrusi_colini(vis3d_db_31_estrusi_numero - 1) = colini
        vis3d_db_31_estrusi_colfin(vis3d_db_31_estrusi_numero - 1) = colfin
        vis3d_db_31_estrusi_descri(vis3d_db_31_estrusi_numero - 1) = descrizione
        vis3d_db_31_estrusi_tipo(vis3d_db_31_estrusi_numero - 1) = tipo

        ' Copies the three components of each point; p2 has to be tested inside the loop because
        ' the optional argument defaults to Nothing.
        For i = 0 To 2
            vis3d_db_31_estrusi_coord1(vis3d_db_31_estrusi_numero - 1, i) = p0(i)
            vis3d_db_31_estrusi_coord2(vis3d_db_31_estrusi_numero - 1, i) = p1(i)
            If p2 IsNot Nothing Then
                vis3d_db_31_estrusi_coord3(vis3d_db_31_estrusi_numero - 1, i) = p2(i)
            Else
                vis3d_db_31_estrusi_coord3(vis3d_db_31_estrusi_numero - 1, i) = 0
            End If


        Next
        ' The start rotations go into rotaz1 and the end rotations into rotaz2, both in the order
        ' Z then Y.
        vis3d_db_31_estrusi_rotaz1(vis3d_db_31_estrusi_numero - 1, 0) = rotaz0_Z
        vis3d_db_31_estrusi_rotaz1(vis3d_db_31_estrusi_numero - 1, 1) = rotaz0_Y
        vis3d_db_31_estrusi_rotaz2(vis3d_db_31_estrusi_numero - 1, 0) = rotaz1_Z
        vis3d_db_31_estrusi_rotaz2(vis3d_db_31_estrusi_numero - 1, 1) = rotaz1_Y
    End Sub

    '============================================================    
    Public Function vis3d_db_50_sezione_puntatore_(ByRef ritorno As Integer) As Integer
        ' ritorno is cleared only when the section table is full.
        ritorno = 1
        Dim punse As Integer

        ' la funzione restituisce il puntatore della pirima sezione libera
        ' normalmente utilizzato quando si vole inserire una nuova sezione per sapere dove inserirla (se c'è spazio)
        '  viene inserito un controllo di sezioni uguali

        '  ricerca una sezione libera
        vis3d_db_50_sezione_puntatore_ = 0
        ' Each registered section is compared with the slot at index vis3d_db_31_sezioni_numero,
        ' the first unregistered one. Duplicate detection therefore reflects only data already
        ' written into that slot before the call.
        For punse = 0 To vis3d_db_31_sezioni_numero - 1
            ' The first match wins: its index is returned and the count does not change. Example:
            ' numero = 3 and slot 3 equals slot 1, so the function returns 1 and numero stays 3.
            If vis3d_db_51_sezione_uguali_(punse, vis3d_db_31_sezioni_numero) = 1 Then Return punse
        Next

        '  qui ci arriviamo solo se non è stata inserita la sezione non trovandola uguale
        ' apre la sezione puntata disponibile
        If vis3d_db_31_sezioni_numero >= VIS3D_DB_30_MAXSEZIONI Then
            ' Reached with 50 sections registered; the function returns 0 along with ritorno = 0,
            ' so callers must check ritorno before trusting the index.
            MsgBox("E' stato raggiunto il numero massimo di sezioni inseribili.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ' The returned 0 is also a valid slot index, so ritorno is the only sign of this
            ' failure.
            ritorno = 0
            vis3d_db_50_sezione_puntatore_ = 0
            Exit Function
        End If
        ' With no duplicate found, the candidate slot is registered. Example: numero 3 becomes 4
        ' and the function returns 3, the slot just compared.
        vis3d_db_31_sezioni_numero += 1
        vis3d_db_50_sezione_puntatore_ = vis3d_db_31_sezioni_numero - 1
    End Function

    '========================================================
    Public Sub vis3d_db_50_sezione_importa(punsez As Integer, nrocon As Integer, nrover() As Integer,
                                           Zver(,) As Double, Yver(,) As Double, Rver(,) As Double,
                                           Optional descrizione As String = "non_presente",
                                           Optional tipo As String = "GENERICA", Optional daprofilario As Integer = 0)
        ' No bounds checks are done: punsez, nrocon and each nrover(i) must fit the section arrays
        ' (0..50, 0..10, 0..200), and Zver, Yver and Rver must cover [i, j] for every copied
        ' vertex.
        Dim i As Integer, j As Integer

        ' The slot is overwritten in place and the section count is not touched, so the caller
        ' must obtain punsez from vis3d_db_50_sezione_puntatore_ or know the slot is registered.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        ' For sections taken from the profile library the type gets a "P_" prefix unless it
        ' already has one: "HEA" becomes "P_HEA" and "P_HEA" stays as it is. AndAlso keeps Left
        ' from running on a one-letter tipo.
        If daprofilario = 1 And Not (Len(tipo) >= 2 AndAlso Left(tipo, 2) = "P_") Then
            tipo = "P_" & tipo
        End If
        vis3d_db_31_sezioni_tipo(punsez) = tipo
        ' Contours beyond nrocon from an earlier section in this slot keep their data but are no
        ' longer counted.
        vis3d_db_31_sezioni_nroCon(punsez) = nrocon

        ' The radii are copied as given, unlike most builders, which zero them.
        For i = 0 To nrocon - 1
            vis3d_db_31_sezioni_nroVer(punsez, i) = nrover(i)
            For j = 0 To nrover(i) - 1
                vis3d_db_31_sezioni_Zver(punsez, i, j) = Zver(i, j)
                vis3d_db_31_sezioni_Yver(punsez, i, j) = Yver(i, j)
                vis3d_db_31_sezioni_Rver(punsez, i, j) = Rver(i, j)
            Next
        Next
    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_origine_imposta(punsez As Integer, origine As Integer)

        '  IMPOSTA ORIGINE
        ' origine = puntatore del quadrilatero
        '  cassone ecc.. = 0, centro; 1, alto_sinistra; 2, medio superiore 3, alto_destra
        '                                                    4, medio sinistra
        '                                                    5, medio centro
        '                                                    6, medio destra
        '                                                    7, basso centro
        '                                                    8, basso destra
        '  circolare = 0, centro; 1,  est. destra; 2, est. sinistra; 3, int. destra; 4 int. sinistra
        '                              1,  medio destra; 2, medio sinistra
        '  poligono = 0 centro; 1 vertice 1
        '   generica = 0 baricentro; Vertice basso-sinistra;
        '               Vertice_medio_basso_sinistra     = 100 + 2*VIS3D_DB_30_MAXCONTORNI
        '               Punto_medio_primo_lato    = 200 + 2*VIS3D_DB_30_MAXCONTORNI  
        '   se la sezione è una poligonale il 1° vertice è l'origine
        '   se la sezione è un triangolo 0 baricentro, 1 vertice 1, 2 vertice_2, 3 Punto_medio_primo_lato
        '                                         4 Punto_medio_secondo_lato, 4 Punto_medio_ terzo_lato 

        Dim zmin As Double, zmax As Double, ymin As Double, ymax As Double ' incombro limite della sezione

        ' -1 means no re-anchoring; the coordinates stay as the builder produced them.
        If origine = -1 Then Exit Sub
        ' calcolo della dimensione max  e min verticale ed orizzontale

        vis3d_db_51_sezione_limiti(punsez, zmin, zmax, ymin, ymax)
        ' The bounding box covers every contour and vertex. Example: Z from 0 to 10 and Y from 0
        ' to 4; origine 0 shifts by (-5, -2), so the box centre becomes (0, 0).
        If origine = 0 Then
            vis3d_db_51_sezione_sposta(punsez, -(zmax + zmin) / 2, -(ymax + ymin) / 2)
        ElseIf origine = 1 Then
            ' Origine 1 moves the point (min Z, max Y) to the origin; with the box above the shift
            ' is (0, -4).
            vis3d_db_51_sezione_sposta(punsez, -zmin, -ymax)
        ElseIf origine = 2 Then
            vis3d_db_51_sezione_sposta(punsez, -(zmax + zmin) / 2, -ymax)
        ElseIf origine = 3 Then
            ' Origine 3 moves (max Z, max Y) to the origin; origine 2 between them moves (centre
            ' Z, max Y).
            vis3d_db_51_sezione_sposta(punsez, -zmax, -ymax)
        ElseIf origine = 4 Then
            vis3d_db_51_sezione_sposta(punsez, -zmin, -(ymax + ymin) / 2)
        ElseIf origine = 5 Then
            ' As the code runs, origine 4 anchors (min Z, centre Y) and origine 5 anchors (max Z,
            ' centre Y).
            vis3d_db_51_sezione_sposta(punsez, -zmax, -(ymax + ymin) / 2)
        ElseIf origine = 6 Then
            ' Origine 6 anchors (min Z, min Y) and origine 7 anchors (centre Z, min Y).
            vis3d_db_51_sezione_sposta(punsez, -zmin, -ymin)
        ElseIf origine = 7 Then
            vis3d_db_51_sezione_sposta(punsez, -(zmax + zmin) / 2, -ymin)
        Else
            ' Origine 8, and any value not listed above, including other negatives, anchors (max
            ' Z, min Y).
            vis3d_db_51_sezione_sposta(punsez, -zmax, -ymin)
        End If
    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_esporta(punsez As Integer, ByRef nrocon As Integer, nrover() As Integer,
                                           Zver(,) As Double, Yver(,) As Double, Rver(,) As Double,
                                           Optional ByRef descrizione As String = "non_presente",
                                           Optional ByRef tipo As String = "GENERICA")

        ' The caller's arrays receive the data: nrover, Zver, Yver and Rver must already be sized
        ' for the stored contour and vertex counts, since they are filled without being resized.
        Dim i As Integer, j As Integer

        ' descrizione and tipo are ByRef optionals, so passing variables returns the stored text;
        ' passing nothing simply discards them.
        descrizione = vis3d_db_31_sezioni_descr(punsez)
        tipo = vis3d_db_31_sezioni_tipo(punsez)
        nrocon = vis3d_db_31_sezioni_nroCon(punsez)
        ' nrocon is set before the loop and is used as its bound, so the output arrays receive
        ' exactly the stored contours.
        For i = 0 To nrocon - 1
            nrover(i) = vis3d_db_31_sezioni_nroVer(punsez, i)
            For j = 0 To nrover(i) - 1
                Zver(i, j) = vis3d_db_31_sezioni_Zver(punsez, i, j)
                Yver(i, j) = vis3d_db_31_sezioni_Yver(punsez, i, j)
                Rver(i, j) = vis3d_db_31_sezioni_Rver(punsez, i, j)
            Next
        Next
    End Sub

    '============================================================    
    Public Sub vis3d_db_50_sezione_inserisci_poligono(punsez As Integer, diametroesterno As Double, nrovertici As Integer,
                                                      ByRef ritorno As Integer, Optional angoloiniziale As Double = 0.0,
                                                      Optional descrizione As String = "non_presente")
        ' angolo is recomputed from the start angle for every vertex instead of being summed step
        ' by step, so rounding does not build up around the polygon.
        Dim i As Integer
        Dim angolo As Double
        Dim angoloStep As Double

        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        ritorno = 1
        '  la sub inserisce una sezione poligono di "nrovertici" vertici
        '   la dimensione verticale o orizzontale per quanto riguarda il centro
        ' si intende per gli estremi geometrici delimitati da Mx e mx
        '   ossia il diametroesterno = Mx - mx
        '   Le sezione quindi e stoffo = (Mx- diametroesterno) / 2
        '   l'origine delle coordinate viene posto al centro del poligono
        '      quindi in questo caso si avrà punto_appoggio = (0,0)
        '   L'angolo iniziale è un parametro che consente di ruotare la sezione
        '    in senss0 antiorario
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione poligono: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Rejects a diameter below 0.0001 or fewer than 3 vertices.
        If diametroesterno < NULLOLOC_geometria Or nrovertici < 3 Then
            MsgBox("Inserisci sezione poligonale: dati errati.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' The polygon is one contour centred on (0, 0), with every vertex on the circle of radius
        ' diametroesterno/2.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "POLIGONO"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = nrovertici
        ' This first assignment is replaced in the loop; only the per-vertex formula below
        ' matters.
        angolo = angoloiniziale
        ' Equal angular step: 2π/n, e.g. π/2 for a square.
        angoloStep = Math.PI * 2 / nrovertici
        ' Worked example: n = 4, diameter 2, start angle 0 gives (1, 0), (0, -1), (-1, 0), (0, 1),
        ' up to about 1e-16 left over from cos(π/2).
        For i = 0 To nrovertici - 1
            angolo = angoloiniziale + angoloStep * i
            ' Z takes the cosine of the angle.
            vis3d_db_31_sezioni_Zver(punsez, 0, i) = diametroesterno / 2 * Math.Cos(angolo)
            ' Y takes the negative sine, so with Z to the right and Y up, a larger index or a
            ' larger start angle turns clockwise.
            vis3d_db_31_sezioni_Yver(punsez, 0, i) = -diametroesterno / 2 * Math.Sin(angolo)
            vis3d_db_31_sezioni_Rver(punsez, 0, i) = 0.0
        Next i
    End Sub

    '============================================================    
    Public Sub vis3d_db_50_sezione_inserisci_cassone(punsez As Integer, base As Double, altezza As Double, spessore1 As Double,
                                                     ByRef ritorno As Integer,
                                                     Optional descrizione As String = "non_presente", Optional spessore2 As Double = -1.0,
                                                     Optional spessore3 As Double = -1.0,
                                                     Optional spessore4 As Double = -1.0)
        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        ritorno = 1

        '   le alas sono espressi in senso antiorario sull'intera sezione
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione a cassone: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Only base and height are checked; the wall thicknesses are used as given.
        If base < NULLOLOC_geometria Or altezza < NULLOLOC_geometria Then
            MsgBox("Inserisci sezione a cassone : dati errati.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' A negative or tiny spessore2 (default -1) makes all four walls use spessore1; otherwise
        ' spessore2, spessore3 and spessore4 are used as passed.
        If spessore2 < NULLOLOC_geometria Then
            spessore2 = spessore1
            spessore3 = spessore1
            spessore4 = spessore1
        End If

        ' Result: two contours, an outer rectangle and an inner opening, both centred on (0, 0).
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "CASSONE"
        ' Contour 0 is the outline and contour 1 the hole; vis3d_db_51_sezione_limiti and the
        ' comparison go through both.
        vis3d_db_31_sezioni_nroCon(punsez) = 2
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 4

        '  inserimento del contorno esterno
        vis3d_db_31_sezioni_Zver(punsez, 0, 0) = -base / 2
        ' Outer vertices in order: (-b/2, h/2), (b/2, h/2), (b/2, -h/2), (-b/2, -h/2).
        vis3d_db_31_sezioni_Zver(punsez, 0, 1) = base / 2
        vis3d_db_31_sezioni_Zver(punsez, 0, 2) = base / 2
        vis3d_db_31_sezioni_Zver(punsez, 0, 3) = -base / 2
        ' The Y values put vertices 0 and 1 on the side of larger Y (the top, with Y up) and
        ' vertices 2 and 3 on the other side.
        vis3d_db_31_sezioni_Yver(punsez, 0, 0) = altezza / 2
        vis3d_db_31_sezioni_Yver(punsez, 0, 1) = altezza / 2
        vis3d_db_31_sezioni_Yver(punsez, 0, 2) = -altezza / 2
        vis3d_db_31_sezioni_Yver(punsez, 0, 3) = -altezza / 2

        '  inserimento del contorno interno
        vis3d_db_31_sezioni_nroVer(punsez, 1) = 4
        ' The inner vertices run the other way round: near corner 0, then near 3, 2, 1. spessore1
        ' sets the min-Z wall and spessore3 the max-Z wall.
        vis3d_db_31_sezioni_Zver(punsez, 1, 0) = vis3d_db_31_sezioni_Zver(punsez, 0, 0) + spessore1
        vis3d_db_31_sezioni_Zver(punsez, 1, 1) = vis3d_db_31_sezioni_Zver(punsez, 0, 3) + spessore1
        vis3d_db_31_sezioni_Zver(punsez, 1, 2) = vis3d_db_31_sezioni_Zver(punsez, 0, 2) - spessore3
        vis3d_db_31_sezioni_Zver(punsez, 1, 3) = vis3d_db_31_sezioni_Zver(punsez, 0, 1) - spessore3
        ' spessore2 sets the max-Y wall and spessore4 the min-Y wall. Example: b = 100, h = 60,
        ' all walls 5 gives inner (-45, 25), (-45, -25), (45, -25), (45, 25).
        vis3d_db_31_sezioni_Yver(punsez, 1, 0) = vis3d_db_31_sezioni_Yver(punsez, 0, 0) - spessore2
        vis3d_db_31_sezioni_Yver(punsez, 1, 1) = vis3d_db_31_sezioni_Yver(punsez, 0, 3) + spessore4
        vis3d_db_31_sezioni_Yver(punsez, 1, 2) = vis3d_db_31_sezioni_Yver(punsez, 0, 2) + spessore4
        vis3d_db_31_sezioni_Yver(punsez, 1, 3) = vis3d_db_31_sezioni_Yver(punsez, 0, 1) - spessore2

        '    annulla i raggi
        vis3d_db_51_sezione_annullaraggi(punsez)

    End Sub

    '============================================================   
    Public Sub vis3d_db_50_sezione_inserisci_rettangolo(punsez As Integer, base As Double, altezza As Double, ByRef ritorno As Integer,
                                                        Optional descrizione As String = "non_presente")

        '           n°4                            n°3 

        '        *****************************************
        '        *                                       *
        '        *                                       *
        '        *                2                      *  altezza
        '        *                                 ------*-------  
        '        *                                 rco   *<-------------- nome raggio del vertice prec.
        '        *                                 ------*
        '        *                                       *
        '        *                                       *
        '        *****************************************    
        '           n°1                          n°2             'base
        ritorno = 1
        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione rettangolare: puntatore fuori limite.",
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Dimensions below 0.0001 are rejected.
        If base < NULLOLOC_geometria Or altezza < NULLOLOC_geometria Then
            MsgBox("Inserisci sezione rettangolare : dati errati.",
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If

        ' One contour of four vertices centred on (0, 0), stored in the same order as the outer
        ' contour of the box section.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "RETTANGOLARE"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 4

        ' Vertex 0 is (-base/2, altezza/2); the next three go to larger Z, then smaller Y, then
        ' back to smaller Z. Example: 10 × 4 gives (-5, 2), (5, 2), (5, -2), (-5, -2).
        vis3d_db_31_sezioni_Zver(punsez, 0, 0) = -base / 2 : vis3d_db_31_sezioni_Yver(punsez, 0, 0) = altezza / 2
        vis3d_db_31_sezioni_Zver(punsez, 0, 1) = base / 2 : vis3d_db_31_sezioni_Yver(punsez, 0, 1) = altezza / 2
        vis3d_db_31_sezioni_Zver(punsez, 0, 2) = base / 2 : vis3d_db_31_sezioni_Yver(punsez, 0, 2) = -altezza / 2
        vis3d_db_31_sezioni_Zver(punsez, 0, 3) = -base / 2 : vis3d_db_31_sezioni_Yver(punsez, 0, 3) = -altezza / 2

        ' annulla i raggi dei vertici
        vis3d_db_51_sezione_annullaraggi(punsez)

    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_inserisci_quadrilatero(punsez As Integer, p0() As Double, p1() As Double, p2() As Double, p3() As Double,
                                                          Optional origine As Integer = -1, Optional ByRef ritorno As Integer = 1,
                                                          Optional descrizione As String = "non_presente")

        '           n°4                            n°3 

        '        *****************************************
        '        *                                       *
        '        *                                       *
        '        *                2                      *  altezza
        '        *                                 ------*-------  
        '        *                                 rco   *<-------------- nome raggio del vertice prec.
        '        *                                 ------*
        '        *                                       *
        '        *                                       *
        '        *****************************************    
        '           n°1                          n°2             'base
        ritorno = 1
        ' Only the slot index is checked; the four points can be any shape and are stored as
        ' given.
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione quadrilatero: puntatore fuori limite.",
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If


        ' p0 to p3 become vertices 0 to 3; each point gives Z from index 0 and Y from index 1.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "QUADRILATERO"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 4

        ' Re-anchoring runs after the copy, and the radii are zeroed after it; the order of these
        ' two steps does not change the result, since the shift touches only Z and Y.
        vis3d_db_31_sezioni_Zver(punsez, 0, 0) = p0(0) : vis3d_db_31_sezioni_Yver(punsez, 0, 0) = p0(1)
        vis3d_db_31_sezioni_Zver(punsez, 0, 1) = p1(0) : vis3d_db_31_sezioni_Yver(punsez, 0, 1) = p1(1)
        vis3d_db_31_sezioni_Zver(punsez, 0, 2) = p2(0) : vis3d_db_31_sezioni_Yver(punsez, 0, 2) = p2(1)
        vis3d_db_31_sezioni_Zver(punsez, 0, 3) = p3(0) : vis3d_db_31_sezioni_Yver(punsez, 0, 3) = p3(1)

        ' effetuta l'origine sel puntatore vertice
        vis3d_db_50_sezione_imposta_origine_sucontorno(punsez, origine)

        ' annulla i raggi dei vertici
        vis3d_db_51_sezione_annullaraggi(punsez)

    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_inserisci_generica_completa(punsez As Integer, ncon As Integer, nver() As Integer, coorZ(,) As Double, coorY(,) As Double,
                                                               Optional raggi(,) As Double = Nothing,
                                                               Optional origine As Integer = -1,
                                                               Optional ByRef ritorno As Integer = 1, Optional descrizione As String = "non_presente")
        ' Any radius array passed in must cover [i, j] for every vertex, just like coorZ and
        ' coorY.
        Dim i As Integer, j As Integer

        ' la sub inserisce una sezione generica a seconda dell'origine necessita una traslazione
        ritorno = 1
        ' ncon can go up to 10, matching the contour dimension 0..10.
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Or ncon > VIS3D_DB_30_MAXCONTORNI Then
            MsgBox("Inserisci sezione generica (completa): puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' The slot is written as each contour passes its check, so a failure further down leaves
        ' it partly overwritten: the new tipo and count plus the contours already copied.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "GENERICA"
        vis3d_db_31_sezioni_nroCon(punsez) = ncon
        ' Each contour is checked and copied in turn; the vertex limit is 200, matching the
        ' dimension 0..200.
        For i = 0 To ncon - 1
            ' This check runs after earlier contours have already been copied and after nroCon has
            ' been set to ncon.
            If nver(i) > VIS3D_DB_30_MAXVERTICI Then
                MsgBox("Inserisci sezione generica (completa): numero vertici fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                       vis3d_db_50_titolo_messaggio_errore_)
                ' On this exit no origin is applied; ritorno = 0 is the only signal that the slot
                ' holds incomplete data.
                ritorno = 0
                Exit Sub
            End If
            vis3d_db_31_sezioni_nroVer(punsez, i) = nver(i)
            For j = 0 To nver(i) - 1
                vis3d_db_31_sezioni_Zver(punsez, i, j) = coorZ(i, j)
                vis3d_db_31_sezioni_Yver(punsez, i, j) = coorY(i, j)
                ' Without a radius array every vertex gets 0, so all edges are straight.
                If raggi IsNot Nothing Then
                    vis3d_db_31_sezioni_Rver(punsez, i, j) = raggi(i, j)
                Else
                    vis3d_db_31_sezioni_Rver(punsez, i, j) = 0
                End If
            Next
        Next
        '   effettua l'origine
        vis3d_db_50_sezione_imposta_origine_sucontorno(punsez, origine)

    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_inserisci_generica_uncontorno(punsez As Integer, nver As Integer, coorZ() As Double, coorY() As Double,
                                                                 Optional raggi() As Double = Nothing, Optional origine As Integer = -1,
                                                                 Optional ByRef ritorno As Integer = 1, Optional descrizione As String = "non_presente")
        ' Single-contour form of the generic builder: vertices go into contour 0 and nroCon
        ' becomes 1.
        Dim j As Integer

        ' la sub inserisce una sezione generica a seconda dell'origine necessita una traslazione
        ritorno = 1
        ' Checks the slot index and the vertex count before anything is written, so a rejected
        ' call leaves the slot unchanged.
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Or nver > VIS3D_DB_30_MAXVERTICI Then
            MsgBox("Inserisci sezione genrica (un contorno): puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If

        ' Type "GENERICA", the same tag as the multi-contour form, so the two forms can match as
        ' duplicates when their data agrees.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "GENERICA"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = nver
        ' coorZ and coorY, and raggi when given, need at least nver elements.
        For j = 0 To nver - 1
            vis3d_db_31_sezioni_Zver(punsez, 0, j) = coorZ(j)
            vis3d_db_31_sezioni_Yver(punsez, 0, j) = coorY(j)
            ' Without raggi the radii become 0; with it they are taken as given.
            If raggi IsNot Nothing Then
                vis3d_db_31_sezioni_Rver(punsez, 0, j) = raggi(j)
            Else
                vis3d_db_31_sezioni_Rver(punsez, 0, j) = 0
            End If
        Next
        '   effettua l'origine
        vis3d_db_50_sezione_imposta_origine_sucontorno(punsez, origine)

    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_inserisci_poligonale(punsez As Integer, nver As Integer, coorZ() As Double, coorY() As Double,
                                                        Optional origine As Integer = -1,
                                                        Optional ByRef ritorno As Integer = 1, Optional descrizione As String = "non_presente")
        ' la sub inserisce una sezione generica a seconda dell'origine necessita una traslazione
        Dim j As Integer

        ' Same checks and layout as the single-contour generic builder, but the type tag differs
        ' and the radii are always cleared.
        ritorno = 1
        ' A rejected call exits before the slot is touched.
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Or nver > VIS3D_DB_30_MAXVERTICI Then
            MsgBox("Inserisci sezione poligonale: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If

        ' The "POLIGONALE" tag keeps this section from matching a "GENERICA" one with the same
        ' vertices in the duplicate check.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "POLIGONALE"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = nver

        ' Only Z and Y are copied; the radii are zeroed at the end, after the origin shift.
        For j = 0 To nver - 1
            vis3d_db_31_sezioni_Zver(punsez, 0, j) = coorZ(j)
            vis3d_db_31_sezioni_Yver(punsez, 0, j) = coorY(j)
        Next
        '   effettua l'origine
        vis3d_db_50_sezione_imposta_origine_sucontorno(punsez, origine)


        ' annulla i raggi di tutti i vertici
        vis3d_db_51_sezione_annullaraggi(punsez)

    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_inserisci_triangolo(punsez As Integer, p0() As Double, p1() As Double, p2() As Double, origine As Integer,
                                                       ByRef ritorno As Integer, Optional descrizione As String = "non_presente")
        ' zcambio and ycambio hold the point that becomes the new origin; it is subtracted from
        ' the section and from the caller's points.
        Dim ycambio As Double, zcambio As Double
        ' origine is not optional here, and unlike the other builders -1 does not mean "no shift";
        ' see the final branch below.
        ritorno = 1
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione triangolare: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' One contour of three vertices, stored in the order p0, p1, p2.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "TRIANGOLO"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 3

        '   inserimento dei vertici
        vis3d_db_31_sezioni_Zver(punsez, 0, 0) = p0(0)
        ' Each point gives Z from index 0 and Y from index 1.
        vis3d_db_31_sezioni_Zver(punsez, 0, 1) = p1(0)
        vis3d_db_31_sezioni_Zver(punsez, 0, 2) = p2(0)
        vis3d_db_31_sezioni_Yver(punsez, 0, 0) = p0(1)
        vis3d_db_31_sezioni_Yver(punsez, 0, 1) = p1(1)
        vis3d_db_31_sezioni_Yver(punsez, 0, 2) = p2(1)

        '   effettua l'origine
        If origine = 0 Then
            ' Origine 0, 1 or 2 anchors on that vertex: the chosen point's own coordinates are
            ' subtracted.
            zcambio = p0(0) : ycambio = p0(1)
        ElseIf origine = 1 Then
            zcambio = p1(0) : ycambio = p1(1)
        ElseIf origine = 2 Then
            zcambio = p2(0) : ycambio = p2(1)
        ElseIf origine = VIS3D_DB_30_MAXCONTORNI Then
            ' Origine equal to VIS3D_DB_30_MAXCONTORNI (10) anchors on the point that
            ' punto_medio_piano computes from p0 and p1, which is written into zcambio and
            ' ycambio.
            punto_medio_piano(p0(0), p0(1), p1(0), p1(1), zcambio, ycambio)
        ElseIf origine = 11 Then
            ' Origine 11 uses the edge from p1 to p2.
            punto_medio_piano(p1(0), p1(1), p2(0), p2(1), zcambio, ycambio)
        Else
            ' Every other value, including -1, uses the edge from p2 back to p0.
            punto_medio_piano(p2(0), p2(1), p0(0), p0(1), zcambio, ycambio)
        End If
        ' The shift is done with the point computed from the original p values, before the
        ' caller's arrays are changed below.
        vis3d_db_51_sezione_sposta(punsez, -zcambio, -ycambio)
        ' Arrays are passed by reference, so these lines also move the caller's p0, p1 and p2 into
        ' the new frame. Example: anchoring on vertex 1 at (3, 4) turns p1 into (0, 0).
        p0(0) = p0(0) - zcambio
        p0(1) = p0(1) - ycambio
        p1(0) = p1(0) - zcambio
        p1(1) = p1(1) - ycambio
        p2(0) = p2(0) - zcambio
        p2(1) = p2(1) - ycambio

        ' annulla i raggi dei vertici
        vis3d_db_51_sezione_annullaraggi(punsez)

    End Sub
    '============================================================    
    Public Sub vis3d_db_50_sezione_inserisci_tubocircolare(punsez As Integer, diamest As Double, diamint As Double,
                                                           ByRef ritorno As Integer, Optional descrizione As String = "non_presente")
        ' nvers walks the four vertices of each contour, and calcolo holds each trigonometric
        ' value before it is rounded.
        Dim nvers As Integer
        Dim step1 As Double
        Dim calcolo As Double
        Dim radiusest As Double
        Dim radiusint As Double
        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        ritorno = 1
        ' la sezione cicolare è intesa come effettuta in senso antiorario.
        ' pertanto la cesura viene effettuate 
        ' sul lato sinistro della sezione (secondo y)quindi si avrà traslazione 
        ' solo per il secondo punto -radiusest

        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione circolare: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' The outer diameter must be at least 0.0001 larger than the inner one; otherwise the data
        ' is rejected.
        If diamest < NULLOLOC_geometria Or diamint < NULLOLOC_geometria Or diamest < (diamint + NULLOLOC_geometria) Then
            MsgBox("Inserisci sezione circolare: dati errati.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Two contours, both centred on (0, 0): contour 0 is the outer circle and contour 1 the
        ' bore.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "TUBO_CIRCOLARE"
        ' The two contours are written to the slot, each as four vertices with arc radii.
        vis3d_db_31_sezioni_nroCon(punsez) = 2
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 4
        ' radiusest is also stored as the radius of every outer vertex.
        radiusest = diamest / 2
        ' Quarter-turn steps, π/2, for the four outer vertices.
        step1 = Math.PI * 2 / vis3d_db_31_sezioni_nroVer(punsez, 0)
        For nvers = 0 To vis3d_db_31_sezioni_nroVer(punsez, 0) - 1
            ' Z takes the sine and Y the cosine, so vertex 0 is (0, r). Example: diameter 100
            ' gives (0, 50), (50, 0), (0, -50), (-50, 0).
            calcolo = radiusest * Math.Sin(step1 * nvers)
            ' Rounding to 3 decimals turns tiny leftovers such as 3e-15 into exact zeros, so the
            ' vertices land on the axes.
            vis3d_db_31_sezioni_Zver(punsez, 0, nvers) = System.Math.Round(calcolo, 3)
            calcolo = radiusest * Math.Cos(step1 * nvers)
            vis3d_db_31_sezioni_Yver(punsez, 0, nvers) = System.Math.Round(calcolo, 3)
            ' Each outer vertex carries +r, so every edge of contour 0 is an arc.
            vis3d_db_31_sezioni_Rver(punsez, 0, nvers) = radiusest
        Next nvers


        ' radiusint is stored with a negative sign on every inner vertex.
        radiusint = diamint / 2
        vis3d_db_31_sezioni_nroVer(punsez, 1) = 4
        ' The negative step runs the inner contour the opposite way: for diameter 80 the vertices
        ' are (0, 40), (-40, 0), (0, -40), (40, 0).
        step1 = -Math.PI * 2 / vis3d_db_31_sezioni_nroVer(punsez, 1)
        For nvers = 0 To vis3d_db_31_sezioni_nroVer(punsez, 1) - 1
            calcolo = radiusint * Math.Sin(step1 * nvers)
            vis3d_db_31_sezioni_Zver(punsez, 1, nvers) = System.Math.Round(calcolo, 3)
            calcolo = radiusint * Math.Cos(step1 * nvers)
            vis3d_db_31_sezioni_Yver(punsez, 1, nvers) = System.Math.Round(calcolo, 3)
            ' The radius sign is opposite to the outer contour's, matching the reversed direction
            ' of the bore.
            vis3d_db_31_sezioni_Rver(punsez, 1, nvers) = -radiusint
        Next nvers

    End Sub

    '============================================================        
    Public Sub vis3d_db_50_sezione_inserisci_cerchio(punsez As Integer, diametro As Double, ByRef ritorno As Integer, Optional descrizione As String = "non_presente")
        ' Solid circle: the same construction as the outer tube contour, without a bore.
        Dim nvers As Integer
        Dim step1 As Double
        Dim calcolo As Double
        Dim radius As Double
        ' la sezione cicolare è intesa come effettuta in senso antiorario.
        ' pertanto la cesura viene effettuate 
        ' sul lato sinistro della sezione (secondo y)quindi si avrà traslazione 
        ' solo per il secondo punto -radiusest
        ritorno = 1
        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione circolare: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If


        ' Only a diameter below 0.0001 is rejected.
        If diametro < NULLOLOC_geometria Then
            MsgBox("Inserisci sezione circolare: dati errati.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Type "CIRCOLARE", which differs from the tube tag, so a circle and a tube are never
        ' treated as duplicates.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "CIRCOLARE"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        ' Four vertices are enough because each one carries the circle radius, so every edge is
        ' stored as an arc.
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 4
        ' radius is stored on every vertex below.
        radius = diametro / 2
        step1 = Math.PI * 2 / vis3d_db_31_sezioni_nroVer(punsez, 0)
        ' Example: diameter 20 gives (0, 10), (10, 0), (0, -10), (-10, 0), each with radius 10.
        For nvers = 0 To vis3d_db_31_sezioni_nroVer(punsez, 0) - 1
            calcolo = radius * Math.Sin(step1 * nvers)
            vis3d_db_31_sezioni_Zver(punsez, 0, nvers) = System.Math.Round(calcolo, 3)
            calcolo = radius * Math.Cos(step1 * nvers)
            vis3d_db_31_sezioni_Yver(punsez, 0, nvers) = System.Math.Round(calcolo, 3)
            vis3d_db_31_sezioni_Rver(punsez, 0, nvers) = radius
        Next nvers

    End Sub


    '========================================================
    Public Sub vis3d_db_50_sezione_inserisci_arco_di_cerchio(punsez As Integer, raggio As Double, apertura As Double,
                                                             ByRef ritorno As Integer, Optional descrizione As String = "non_presente")
        ' p0 is a two-element work vector holding the third vertex while ruota_vettore turns it.
        Dim p0(1) As Double
        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        ritorno = 1
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione arco di cerchio: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Both the radius and the opening must be at least 0.0001; apertura is converted by
        ' angoloDaGradiARad_ below.
        If raggio < NULLOLOC_geometria Or apertura < NULLOLOC_geometria Then
            MsgBox("Inserisci sezione arco di cerchio: dati errati.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If

        ' Three vertices: the centre, the start of the arc, and its end after the rotation.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "ARCODICERCHIO"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 3

        '  le seguenti coordinate sono rilevate in senso antiorario
        vis3d_db_31_sezioni_Zver(punsez, 0, 0) = 0
        ' Vertex 0 is the centre (0, 0) and has no radius, so the edges touching it are straight.
        vis3d_db_31_sezioni_Yver(punsez, 0, 0) = 0
        vis3d_db_31_sezioni_Rver(punsez, 0, 0) = 0.0
        vis3d_db_31_sezioni_Zver(punsez, 0, 1) = 0
        ' Vertex 1 lies at distance raggio on the +Y axis.
        vis3d_db_31_sezioni_Yver(punsez, 0, 1) = raggio
        ' The radius on vertex 1 marks the edge from vertex 1 to vertex 2 as the arc.
        vis3d_db_31_sezioni_Rver(punsez, 0, 1) = raggio

        ' le seginti proceduto calcola le coordinate nel triangolo equivalente rispetto al  baricentro
        p0(0) = 0 : p0(1) = raggio
        ' The opening is negated before ruota_vettore turns p0, which fixes the side on which the
        ' arc closes.
        ruota_vettore(p0, -angoloDaGradiARad_(apertura))

        ' The turned point becomes vertex 2, whose radius is 0, so the closing edge back to the
        ' centre is straight.
        vis3d_db_31_sezioni_Zver(punsez, 0, 2) = p0(0)
        vis3d_db_31_sezioni_Yver(punsez, 0, 2) = p0(1)
        vis3d_db_31_sezioni_Rver(punsez, 0, 2) = 0.0

    End Sub

    '========================================================
    Public Sub vis3d_db_50_sezione_inserisci_quarto_di_cerchio(punsez As Integer, raggio As Double, ByRef ritorno As Integer,
                                                               Optional descrizione As String = "non_presente")
        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        ritorno = 1
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione quarto di cerchio: puntatore fuori limite.",
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Only a radius below 0.0001 is rejected.
        If raggio < NULLOLOC_geometria Then
            MsgBox("Inserisci sezione quarto di cerchio: dati errati.",
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If

        ' Three vertices: centre (0, 0), (0, r) and (r, 0).
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "QUARTODICERCHIO"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 3

        '  le seguenti coordinate sono rilevate in senso antiorario
        vis3d_db_31_sezioni_Zver(punsez, 0, 0) = 0
        ' The centre vertex has radius 0, so the edges to and from it are straight.
        vis3d_db_31_sezioni_Yver(punsez, 0, 0) = 0
        vis3d_db_31_sezioni_Rver(punsez, 0, 0) = 0.0
        vis3d_db_31_sezioni_Zver(punsez, 0, 1) = 0
        vis3d_db_31_sezioni_Yver(punsez, 0, 1) = raggio
        ' The radius on (0, r) makes the edge to (r, 0) the quarter arc; both ends lie at distance
        ' r from the origin.
        vis3d_db_31_sezioni_Rver(punsez, 0, 1) = raggio
        ' The last vertex has radius 0, so the edge back to the centre is straight.
        vis3d_db_31_sezioni_Zver(punsez, 0, 2) = raggio
        vis3d_db_31_sezioni_Yver(punsez, 0, 2) = 0.0
        vis3d_db_31_sezioni_Rver(punsez, 0, 2) = 0.0

    End Sub

    '=======================================================-
    Public Sub vis3d_db_50_sezione_inserisci_semicerchio(punsez As Integer, raggio As Double, ByRef ritorno As Integer,
                                                         Optional descrizione As String = "non_presente")
        ' Both checks below exit before any array is written, so a rejected call leaves the slot
        ' unchanged.
        ritorno = 1
        If punsez < 0 Or punsez >= VIS3D_DB_30_MAXSEZIONI Then
            MsgBox("Inserisci sezione semicircolare: puntatore fuori limite.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Only a radius below 0.0001 is rejected.
        If raggio < NULLOLOC_geometria Then
            MsgBox("Inserisci sezione semicircolare: dati errati.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                   vis3d_db_50_titolo_messaggio_errore_)
            ritorno = 0
            Exit Sub
        End If
        ' Four vertices: centre (0, 0), (0, r), (r, 0), (0, -r), so the flat side lies on the Z =
        ' 0 axis and the bulge on the +Z side.
        vis3d_db_31_sezioni_descr(punsez) = descrizione
        vis3d_db_31_sezioni_tipo(punsez) = "SEMICIRCOLARE"
        vis3d_db_31_sezioni_nroCon(punsez) = 1
        ' Four vertices allow two quarter arcs, set by the radii on vertices 1 and 2.
        vis3d_db_31_sezioni_nroVer(punsez, 0) = 4

        '  le seguenti coordinate sono rilevate in senso antiorario
        vis3d_db_31_sezioni_Zver(punsez, 0, 0) = 0
        ' Vertex 0 sits at the centre of the flat side with radius 0.
        vis3d_db_31_sezioni_Yver(punsez, 0, 0) = 0
        vis3d_db_31_sezioni_Rver(punsez, 0, 0) = 0.0
        vis3d_db_31_sezioni_Zver(punsez, 0, 1) = 0
        vis3d_db_31_sezioni_Yver(punsez, 0, 1) = raggio
        ' Radius on (0, r): the edge to (r, 0) is the first quarter arc.
        vis3d_db_31_sezioni_Rver(punsez, 0, 1) = raggio
        vis3d_db_31_sezioni_Zver(punsez, 0, 2) = raggio
        vis3d_db_31_sezioni_Yver(punsez, 0, 2) = 0
        ' Radius on (r, 0): the edge to (0, -r) is the second quarter arc.
        vis3d_db_31_sezioni_Rver(punsez, 0, 2) = raggio
        vis3d_db_31_sezioni_Zver(punsez, 0, 3) = 0
        vis3d_db_31_sezioni_Yver(punsez, 0, 3) = -raggio
        ' Radius 0 on (0, -r): the edge back to the centre is straight and closes the flat side.
        vis3d_db_31_sezioni_Rver(punsez, 0, 3) = 0.0

    End Sub

    '=========================================================
    Private Sub vis3d_db_51_sezione_annullaraggi(punsez As Integer)
        ' Zeroes the radius of each counted vertex in each counted contour, making every edge
        ' straight.
        Dim puncon As Integer, punver As Integer
        ' Goes by the stored contour and vertex counts, so those must be set before this call;
        ' data beyond them is left as it is.
        For puncon = 0 To vis3d_db_31_sezioni_nroCon(punsez) - 1
            For punver = 0 To vis3d_db_31_sezioni_nroVer(punsez, puncon) - 1
                vis3d_db_31_sezioni_Rver(punsez, puncon, punver) = 0.0
            Next punver
        Next puncon
    End Sub

    '======================================================== 
    Private Function vis3d_db_51_sezione_uguali_(punse1 As Integer, punse2 As Integer) As Integer
        ' Function che restituisce se la sezione punse1 è uguale alla sezione punse2

        Dim puncon As Integer, punver As Integer
        ' se certe caratteristiche principali della sezione non coincidono
        ' sicuramente le sezioni non sono uguali
        If vis3d_db_31_sezioni_tipo(punse1) <> vis3d_db_31_sezioni_tipo(punse2) Then
            ' The checks run from cheapest to most costly, and the first difference returns 0.
            vis3d_db_51_sezione_uguali_ = 0
            Exit Function
        End If
        ' A different contour count means the sections are not equal; without this check the loop
        ' below could read contours that one section does not have.
        If vis3d_db_31_sezioni_nroCon(punse1) <> vis3d_db_31_sezioni_nroCon(punse2) Then
            vis3d_db_51_sezione_uguali_ = 0
            Exit Function
        End If
        '  se le sezioni presentano un numero diverso di vertici non sono uguali
        For puncon = 0 To vis3d_db_31_sezioni_nroCon(punse1) - 1
            ' Vertex counts are compared contour by contour before any coordinate is read.
            If vis3d_db_31_sezioni_nroVer(punse1, puncon) <> vis3d_db_31_sezioni_nroVer(punse2, puncon) Then
                vis3d_db_51_sezione_uguali_ = 0
                Exit Function
            End If
            ' Vertices are matched by position, so the same outline stored from a different start
            ' vertex counts as different. The description is not compared.
            For punver = 0 To vis3d_db_31_sezioni_nroVer(punse1, puncon) - 1
                ' Coordinates match within NULLOLOC_generico (1e-7): 1.00000005 and 1.0 are equal,
                ' 1.0000002 and 1.0 are not.
                If Math.Abs(vis3d_db_31_sezioni_Zver(punse1, puncon, punver) -
                   vis3d_db_31_sezioni_Zver(punse2, puncon, punver)) > NULLOLOC_generico Then

                    vis3d_db_51_sezione_uguali_ = 0
                    Exit Function
                End If
                If Math.Abs(vis3d_db_31_sezioni_Yver(punse1, puncon, punver) -
                   vis3d_db_31_sezioni_Yver(punse2, puncon, punver)) > NULLOLOC_generico Then

                    vis3d_db_51_sezione_uguali_ = 0
                    Exit Function
                End If
                ' Radii are compared as well, so a CIRCOLARE and a square with the same vertices
                ' would differ here even if the tags matched.
                If Math.Abs(vis3d_db_31_sezioni_Rver(punse1, puncon, punver) -
                   vis3d_db_31_sezioni_Rver(punse2, puncon, punver)) > NULLOLOC_generico Then

                    vis3d_db_51_sezione_uguali_ = 0
                    Exit Function
                End If
            Next punver
        Next puncon
        '  arrivato fin qua lè verifivato che le duesezioni sono uguali
        vis3d_db_51_sezione_uguali_ = 1

    End Function

    '========================================================
    Private Sub vis3d_db_51_sezione_limiti(punsez As Integer, ByRef zmin As Double, ByRef zmax As Double, ByRef ymin As Double, ByRef ymax As Double)
        ' la sub restituisce la misura max e min sia verticale che orizzontale del perimentro
        ' di un contorno della sezone punsez

        Dim punCon As Integer, punver As Integer
        ' salva le coordinate inziali
        zmin = vis3d_db_31_sezioni_Zver(punsez, 0, 0)
        ' Starts from vertex 0 of contour 0 rather than from ±infinity, so the box always contains
        ' a real vertex.
        zmax = vis3d_db_31_sezioni_Zver(punsez, 0, 0)
        ymin = vis3d_db_31_sezioni_Yver(punsez, 0, 0)
        ymax = vis3d_db_31_sezioni_Yver(punsez, 0, 0)

        ' Goes through every contour, so for a box section the outer contour sets the limits.
        For punCon = 0 To vis3d_db_31_sezioni_nroCon(punsez) - 1
            For punver = 0 To vis3d_db_31_sezioni_nroVer(punsez, punCon) - 1
                ' Example: vertices (-5, 2), (5, 2), (5, -2), (-5, -2) give zmin -5, zmax 5, ymin
                ' -2, ymax 2.
                zmin = Math.Min(zmin, vis3d_db_31_sezioni_Zver(punsez, punCon, punver))
                zmax = Math.Max(zmax, vis3d_db_31_sezioni_Zver(punsez, punCon, punver))
                ymin = Math.Min(ymin, vis3d_db_31_sezioni_Yver(punsez, punCon, punver))
                ymax = Math.Max(ymax, vis3d_db_31_sezioni_Yver(punsez, punCon, punver))
            Next punver
        Next

    End Sub

    '========================================================'===============================================================
    Private Sub vis3d_db_51_sezione_sposta(punsez As Integer, spoZ As Double, spoY As Double)
        ' la sezione viene spostata della quantità di spoZ o spoY
        Dim punCon As Integer, punver As Integer
        ' Moves every counted vertex of every contour by the same amount; radii stay as they are,
        ' since a shift does not change the size of an arc.
        For punCon = 0 To vis3d_db_31_sezioni_nroCon(punsez) - 1
            For punver = 0 To vis3d_db_31_sezioni_nroVer(punsez, punCon) - 1
                ' Adds the offset; callers pass the negated anchor point, e.g. (-5, -2) to bring
                ' (5, 2) to (0, 0).
                vis3d_db_31_sezioni_Zver(punsez, punCon, punver) = vis3d_db_31_sezioni_Zver(punsez, punCon, punver) + spoZ
                vis3d_db_31_sezioni_Yver(punsez, punCon, punver) = vis3d_db_31_sezioni_Yver(punsez, punCon, punver) + spoY
            Next punver
        Next punCon

    End Sub


    '====================================================
    Private Function Vis3d_db_52_salvaFilePrimaRiga_(Optional descrizione As String = "non_presente",
                                                     Optional titolprogra As String = "non_presente",
                                                     Optional oggetto As String = "non_presente",
                                                     Optional RelFil As Double = 0.0) As String
        ' Builds the header from fixed text and the arguments. From the save routine this gives
        ' "[QuestoProgramma=non_presente] [Descrizione=file_vis3d] [Oggetto=non_presente]
        ' [ReleasePrinera=16] [ReleaseQuestoFile=1]" after the prefix; the Double 1.0 prints as
        ' "1".
        Return "DOLMENWIN [QuestoProgramma=" & titolprogra & "]" &
               " [Descrizione=" & descrizione & "]" &
                " [Oggetto=" & oggetto & "]" &
                " [ReleasePrinera=" & Val("16") & "]" &
                " [ReleaseQuestoFile=" & RelFil & "]"
    End Function

    ''' <summary>
    ''' Title for every error box in the module; it reflects vis3d_db_34_origine at the moment of
    ''' the error.
    ''' </summary>
    Private Function vis3d_db_50_titolo_messaggio_errore_() As String
        ' With the default from vis3d_db_50_reset it reads "VISUALIZZATORE 3D (non_definito )";
        ' before any reset the origin is Nothing and the brackets are empty.
        Return "VISUALIZZATORE 3D (" & vis3d_db_34_origine & " )"
    End Function

    ''' <summary>
    ''' Used by the quadrilateral, generic and polyline builders; only contour 0 is used to pick the
    ''' anchor point, but every contour is shifted.
    ''' </summary>
    Private Sub vis3d_db_50_sezione_imposta_origine_sucontorno(punsez As Integer, origine As Integer)
        ' la sub effettua un inserimento dell'origine sul contorno 
        ' dove l'origine viene posto su cvn (nvers o nlato)
        '   per punto
        '   la funzine si basa sul sistema di riferimento del visualizatore 2d

        Dim cvn As Integer, cvnext As Integer, originevertice As Integer
        ' Assigning Nothing to a Double gives 0.0; both values are overwritten before use.
        Dim zori As Double = Nothing, yori As Double = Nothing

        ' Any negative origine, including the default -1, leaves the section unchanged.
        If origine < 0 Then Exit Sub
        '   considerazione col vertice del contorno 0
        If origine >= VIS3D_DB_30_MAXESTRUSI Then
            ' Values of 1000 or more choose an edge: origine 1003 means the edge leaving vertex 3.
            ' cvnext is used first as a mode flag and later as the index of the next vertex.
            originevertice = origine - VIS3D_DB_30_MAXESTRUSI
            cvnext = 1
        Else
            ' Values below 1000 choose a vertex directly: origine 2 puts vertex 2 at (0, 0).
            originevertice = origine
            cvnext = 0
        End If

        ' An index past the last vertex of contour 0 shows a message and returns with no shift;
        ' callers get no ritorno from this.
        If originevertice >= vis3d_db_31_sezioni_nroVer(punsez, 0) Then
            MsgBox("Puntatore al vertice non corretto.", MsgBoxStyle.Exclamation, "IMPOSTA ORIGINE")
            Exit Sub
        End If

        ' In vertex mode the anchor is the vertex's own coordinates.
        If cvnext = 0 Then
            '   rileva le coordinate del punto distinto
            zori = vis3d_db_31_sezioni_Zver(punsez, 0, originevertice) : yori = vis3d_db_31_sezioni_Yver(punsez, 0, originevertice)
        Else
            ' The last vertex wraps to vertex 0, because the contour closes. Example: with 4
            ' vertices, origine 1003 uses the edge from vertex 3 to vertex 0.
            If originevertice = vis3d_db_31_sezioni_nroVer(punsez, 0) - 1 Then
                cvnext = 0
            Else
                cvnext = originevertice + 1
            End If
            ' punto_medio_piano receives the two edge endpoints and writes the anchor into zori
            ' and yori.
            punto_medio_piano(vis3d_db_31_sezioni_Zver(punsez, 0, originevertice), vis3d_db_31_sezioni_Yver(punsez, 0, originevertice),
                              vis3d_db_31_sezioni_Zver(punsez, 0, cvnext), vis3d_db_31_sezioni_Yver(punsez, 0, cvnext), zori, yori)
        End If
        ' The anchor is subtracted from all vertices, so that point ends at (0, 0).
        vis3d_db_50_sezione_imposta_origine_supuntodato(punsez, zori, yori)


    End Sub

    ''' <summary>
    ''' Subtracts (zori, yori) from every counted vertex of every contour; radii are unchanged.
    ''' </summary>
    Private Sub vis3d_db_50_sezione_imposta_origine_supuntodato(punsez As Integer, zori As Double, yori As Double)
        ' effettua un inserimento dell'origine per distanza dall'attuale origine
        Dim puncon As Integer, punver As Integer

        ' lo spostamento del sistema di riferimento viene fatto dall'origine dei vertex al punto dato
        For puncon = 0 To vis3d_db_31_sezioni_nroCon(punsez) - 1
            ' Goes by the stored counts, so the contour and vertex counts must be set before this
            ' call.
            For punver = 0 To vis3d_db_31_sezioni_nroVer(punsez, puncon) - 1
                ' Example: anchor (3, 4) turns vertex (5, 4) into (2, 0) and puts the anchor
                ' itself at (0, 0).
                vis3d_db_31_sezioni_Zver(punsez, puncon, punver) = vis3d_db_31_sezioni_Zver(punsez, puncon, punver) - zori
                vis3d_db_31_sezioni_Yver(punsez, puncon, punver) = vis3d_db_31_sezioni_Yver(punsez, puncon, punver) - yori
            Next punver
        Next puncon
    End Sub

End Module
