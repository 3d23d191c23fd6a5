' Builds 3D display objects for a connection (bolts, profiles and welds) by creating
' cross-sections in the vis3d section store and extruding them between two points with a colour
' and a tag string of the form |oggetto=...|. Each builder creates its section only when the
' pointer it gets ByRef is -1, then hands the new pointer back. A caller can therefore keep the
' pointer and reuse one section for many extrusions. The ritorno argument carries the result, and
' a 0 after a section step stops the builder before anything is extruded. Bolt proportions are
' fixed multiples of the nominal diameter.
Imports p_gest.gest.Gestionale
Imports na101.VarBan
Imports na101.v3d
Imports na101.BU3_dati


Module Vis3d_nodacc_cond

    ''' <summary>
    ''' Suffix appended to the ini name to form the temporary file path returned by
    ''' vis3d_na_50_nomefile_.
    ''' </summary>
    Public Const VIS3D_NA_VIS3D_ESTENSIONENOME As String = "_vis3d.tmp"

    'generico
    Const NULLOLOC_generico As Double = 0.0000001
    Const NULLOLOC_geometria As Double = 0.0001
    '
    'bulloni
    Private VIS3D_NA_30_BUL_COLORE As Integer = Drawing.Color.Red.ToArgb
    ''' <summary>
    ''' Bolt proportions, each multiplied by the nominal diameter in the vis3d_na_51_bul_ functions.
    ''' For a diameter of 12 the nut polygon size is 24, the nut height 9.6 and the head height 7.8,
    ''' and the shank sticks out 6 beyond the nut.
    ''' </summary>
    Private VIS3D_NA_30_BUL_DIAMETRODADO As Double = 2.0
    Private VIS3D_NA_30_BUL_ALTEZZADADO As Double = 0.8
    Private VIS3D_NA_30_BUL_ALTEZZATESTA As Double = 0.65
    Private VIS3D_NA_30_BUL_FUORIUSCITA As Double = 0.5

    'profili
    Public VIS3D_NA_30_PRO_COLORE As Integer = Drawing.Color.PowderBlue.ToArgb
    ''' <summary>
    ''' Default colour for the start and end faces of an extruded profile when the caller passes -1.
    ''' </summary>
    Public VIS3D_NA_30_FACCIA_SEZIONATA As Integer = Drawing.Color.DarkBlue.ToArgb

    'saldature
    Public VIS3DNA_30_SAL_COLORE As Integer = Drawing.Color.Orange.ToArgb

    'piano
    Public VIS3D_NA_30_PIA_COLORE As Integer = Drawing.Color.Yellow.ToArgb

    'piano2
    Public VIS3D_NA_30_FAZ_COLORE As Integer = Drawing.Color.YellowGreen.ToArgb

    Sub vis3d_na_50_oggetto_inserisci_bullone(ByVal dianom As Double, ByVal p1() As Double, ByVal p2() As Double, ByRef ritorno As Integer,
                                     Optional ByVal descrzionebullone As String = "bullone",
                                     Optional ByRef punse_tes As Integer = -1, Optional ByRef punse_gam As Integer = -1, Optional ByRef punse_dad As Integer = -1)
        Dim versor(2), p1t(2), p2t(2), p1d(2), p2d(2) As Double
        ' The unit direction from p1 to p2 drives all three offsets, and p1d is reused as scratch
        ' for each scaled copy of it.
        versore_da_segmento(p1, p2, versor)
        '
        copia_vettore_e_fissa_lunghezza(versor, p1d, -vis3d_na_51_bul_altezzatesta_(dianom))
        puntopiuvettore(p1, p1t, p1d)
        '
        copia_vettore_e_fissa_lunghezza(versor, p1d, vis3d_na_51_bul_altezzadado_(dianom))
        puntopiuvettore(p2, p2t, p1d)
        '
        copia_vettore_e_fissa_lunghezza(versor, p1d, vis3d_na_51_bul_fuoriuscita_(dianom))
        puntopiuvettore(p2t, p2d, p1d)
        '
        If punse_tes = -1 Then   'se la sezione non è stata mai creata viene creata
            'testa
            vis3d_db_50_sezione_inserisci_poligono(vis3d_db_31_sezioni_numero, vis3d_na_51_bul_diametrodado_(dianom), 6, ritorno, 0,
                                                   "|oggetto=" & descrzionebullone & "|" & "estruso=testa|")
            If ritorno = 0 Then Exit Sub
            punse_tes = vis3d_db_50_sezione_puntatore_(ritorno)
            ' The check is repeated after the pointer lookup, which also receives ritorno.
            If ritorno = 0 Then Exit Sub
            'gambo
            vis3d_db_50_sezione_inserisci_cerchio(vis3d_db_31_sezioni_numero, dianom, ritorno,
                                                  "|oggetto=" & descrzionebullone & "|" & "estruso=gambo|")
            If ritorno = 0 Then Exit Sub
            punse_gam = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub
            'dado
            vis3d_db_50_sezione_inserisci_poligono(vis3d_db_31_sezioni_numero, vis3d_na_51_bul_diametrodado_(dianom), 6, ritorno, 0,
                                                   "|oggetto=" & descrzionebullone & "|" & "estruso=dado|")
            If ritorno = 0 Then Exit Sub
            punse_dad = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub
        End If
        '
        vis3d_db_50_estruso_inserisci(punse_tes, 0, p1t, p1, VIS3D_NA_30_BUL_COLORE,
                                        "|oggetto=" & descrzionebullone & "|" & "estruso=testa|", ritorno)
        vis3d_db_50_estruso_inserisci(punse_gam, 0, p1, p2d, VIS3D_NA_30_BUL_COLORE,
                                        "|oggetto=" & descrzionebullone & "|" & "estruso=gambo|", ritorno)
        vis3d_db_50_estruso_inserisci(punse_dad, 0, p2, p2t, VIS3D_NA_30_BUL_COLORE,
                                        "|oggetto=" & descrzionebullone & "|" & "estruso=dado|", ritorno)
    End Sub

    Sub vis3d_na_50_oggetto_inserisci_profilo(ByVal p0() As Double, ByVal p1() As Double, ByVal datPro As na101.profili.datiProfilo, ByVal orientamento As Double, ByRef ritorno As Integer,
                                     Optional ByVal descrzioneprofilo As String = "profilo",
                                     Optional ByRef punsez As Integer = -1, Optional ByVal colpro As Integer = -1,
                                     Optional ByVal colini As Integer = -1, Optional ByVal colfin As Integer = -1,
                                     Optional ByVal origine As Integer = -1, Optional ByVal rotaz0_Z As Double = 0,
                                     Optional ByVal rotaz0_Y As Double = 0, Optional ByVal rotaz1_Z As Double = 0, Optional ByVal rotaz1_Y As Double = 0)
        'creazione della sezione se non presente
        If punsez = -1 Then
            ' The section is created from the profile outline, and origine, including its -1
            ' default, is forwarded unchanged to set the section origin.
            vis3d_na_51_sezione_inserisci_profilo(vis3d_db_31_sezioni_numero, datPro, ritorno, "|oggetto=" & descrzioneprofilo & "|", origine)
            If ritorno = 0 Then Exit Sub
            punsez = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub
        End If
        'colori standard
        If colpro = -1 Then colpro = VIS3D_NA_30_PRO_COLORE
        If colini = -1 Then colini = VIS3D_NA_30_FACCIA_SEZIONATA
        If colfin = -1 Then colfin = VIS3D_NA_30_FACCIA_SEZIONATA
        ' The empty slot after ritorno skips one optional argument, and the face colours and the
        ' four rotation angles are passed on unchanged.
        vis3d_db_50_estruso_inserisci(punsez, orientamento, p0, p1, colpro, "|oggetto=" & descrzioneprofilo & "|", ritorno, , colini, colfin, rotaz0_Z, rotaz0_Y, rotaz1_Z, rotaz1_Y)
    End Sub

    Sub vis3d_na_50_oggetto_inserisci_saldatura(ByVal p0() As Double, ByVal p1() As Double, ByVal tipo As Integer, ByVal orientamento As Double, ByRef ritorno As Integer,
                                     Optional ByVal descrzionesaldatura As String = "saldatura",
                                     Optional ByVal raggio As Double = 10, Optional ByRef punsez As Integer = -1, Optional ByVal apertura As Double = 45)
        'creazione della sezione se non presente
        If punsez = -1 Then
            ' tipo picks the weld outline: 0 gives a quarter circle, 1 a semicircle and any other
            ' value an arc of the given apertura (45 by default), all with radius raggio.
            If tipo = 0 Then
                vis3d_db_50_sezione_inserisci_quarto_di_cerchio(vis3d_db_31_sezioni_numero, raggio, ritorno, "|oggetto=" & descrzionesaldatura & "|")
                If ritorno = 0 Then Exit Sub
            ElseIf tipo = 1 Then
                vis3d_db_50_sezione_inserisci_semicerchio(vis3d_db_31_sezioni_numero, raggio, ritorno, "|oggetto=" & descrzionesaldatura & "|")
                If ritorno = 0 Then Exit Sub
            Else
                vis3d_db_50_sezione_inserisci_arco_di_cerchio(vis3d_db_31_sezioni_numero, raggio, apertura, ritorno, "|oggetto=" & descrzionesaldatura & "|")
                If ritorno = 0 Then Exit Sub
            End If
            punsez = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub
        End If
        ' The weld colour is always the module constant; unlike profiles, no caller colour is
        ' accepted.
        vis3d_db_50_estruso_inserisci(punsez, orientamento, p0, p1, VIS3DNA_30_SAL_COLORE, "|oggetto=" & descrzionesaldatura & "|", ritorno)
    End Sub

    Public Function vis3d_na_50_nomefile_() As String
        ' The path is the temporary directory, a backslash, the ini name and the _vis3d.tmp
        ' suffix.
        Return ge2_dir.dirTem & "\" & ge2_INIFILE & VIS3D_NA_VIS3D_ESTENSIONENOME
    End Function

    '
    'modulo profilo
    '
    Private Sub vis3d_na_51_sezione_inserisci_profilo(ByVal punsez As Integer, ByVal datPro As na101.profili.datiProfilo, ByRef ritorno As Integer,
                                                      Optional ByVal descrizione As String = "non_presente", Optional ByVal origine As Integer = -1)
        Dim num_p, Affilatura(5) As Integer
        ' These outline buffers hold indices 0 to 5 by 0 to 100. CreaProfilo fills them together
        ' with num_p and Affilatura, and they are then imported into the section at punsez.
        Dim pt_z(5, 100), pt_y(5, 100), corda(5, 100) As Double
        ' ritorno is set to 1 and not changed here, so the caller always goes on to the pointer
        ' lookup.
        ritorno = 1
        na101.profili.legProf_cond.CreaProfilo(datPro, num_p, Affilatura, pt_z, pt_y, corda)
        vis3d_db_50_sezione_importa(punsez, num_p, Affilatura, pt_z, pt_y, corda, descrizione, datPro.Nome, 1)
        vis3d_db_50_sezione_origine_imposta(punsez, origine)
    End Sub

    '
    'modulo bullone
    '
    Private Function vis3d_na_51_bul_altezzatesta_(ByVal dianom As Double) As Double
        ' Head height is a fixed multiple of the diameter; the three functions below follow the
        ' same pattern, each with its own factor.
        vis3d_na_51_bul_altezzatesta_ = VIS3D_NA_30_BUL_ALTEZZATESTA * dianom
    End Function

    Function vis3d_na_51_bul_altezzadado_(ByVal dianom As Double) As Double
        vis3d_na_51_bul_altezzadado_ = VIS3D_NA_30_BUL_ALTEZZADADO * dianom
    End Function

    Function vis3d_na_51_bul_fuoriuscita_(ByVal dianom As Double) As Double
        vis3d_na_51_bul_fuoriuscita_ = VIS3D_NA_30_BUL_FUORIUSCITA * dianom
    End Function

    Function vis3d_na_51_bul_diametrodado_(ByVal dianom As Double) As Double
        vis3d_na_51_bul_diametrodado_ = VIS3D_NA_30_BUL_DIAMETRODADO * dianom
    End Function
End Module
