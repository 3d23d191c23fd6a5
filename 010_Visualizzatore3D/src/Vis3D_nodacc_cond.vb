' Builds the 3D display geometry of steel-joint pieces (anchor bolts, bolts, steel profiles and
' welds). Each piece first gets a cross-section registered in the shared section database, and
' that section is then extruded between two points computed along the piece's axis. Every public
' routine follows the same path: compute the stations with the VettoriSpazio_cond vector helpers,
' create sections only while the ByRef section pointer is still -1, turn the value left in ritorno
' into a pointer, then call VIS3D_DB_50_ESTRUSO_INSERISCI once per visible part. Because the
' pointers are returned ByRef, a caller can keep them from a first call and pass them back so
' repeated pieces share sections. Bolt and nut sizes scale linearly with the nominal diameter
' through the vis3d_na_51_bul_ helpers.
Imports Visualizzatore3D.v3d

Friend Module Vis3d_nodacc_cond
    '  (ref. 50) package UTILITY NODOSIMIT  (codice sigla "NA")
    Dim VIS3D_NA_30_BUL_COLORE As Integer = Color.Red.ToArgb()
    ''' <summary>
    ''' These are bolt proportions as multiples of the nominal diameter dianom. For dianom 20: nut
    ''' and head width 40, nut height 16, head height 13, and the shank protrudes 10 past the nut.
    ''' </summary>
    Dim VIS3D_NA_30_BUL_DIAMETRODADO As Double = 2
    Dim VIS3D_NA_30_BUL_ALTEZZADADO As Double = 0.8
    Dim VIS3D_NA_30_BUL_ALTEZZATESTA As Double = 0.65
    Dim VIS3D_NA_30_BUL_FUORIUSCITA As Double = 0.5

    ''' <summary>
    ''' These are anchor bolt colours: COLEST for the nuts and for the shank down to the underside
    ''' of the mortar, COLINT for every part below the mortar.
    ''' </summary>
    Dim VIS3D_NA_30_TF_COLEST As Integer = Color.LightGray.ToArgb()
    Dim VIS3D_NA_30_TF_COLINT As Integer = Color.Gray.ToArgb()

    ''' <summary>
    ''' These are the defaults the profile routine substitutes when its colour arguments are -1: PRO
    ''' for the lateral surface, FACCIA_SEZIONATA for both end faces.
    ''' </summary>
    Public VIS3D_NA_30_PRO_COLORE As Integer = Color.PowderBlue.ToArgb()
    Public VIS3D_NA_30_FACCIA_SEZIONATA As Integer = Color.DarkBlue.ToArgb()

    ''' <summary>
    ''' SAL is the colour given to every weld extrusion.
    ''' </summary>
    Public VIS3DNA_30_SAL_COLORE As Integer = Color.Orange.ToArgb()
    Public VIS3D_NA_30_PIA_COLORE As Integer = Color.Yellow.ToArgb()
    Public VIS3D_NA_30_FAZ_COLORE As Integer = Color.YellowGreen.ToArgb()

    Const NULLOLOC_generico As Double = 0.0000001
    Const NULLOLOC_geometria As Double = 0.0001

    Public Const VIS3D_NA_VIS3D_ESTENSIONENOME As String = "_vis3d.tmp"


    '  (ref. 50-5) API NODI ACCIAIO

    Public Sub vis3d_na_50_oggetto_inserisci_tirafondo(ByVal dianom As Double, ByVal sbordsup As Double, ByVal spespias As Double, ByVal spesmalta As Double, ByVal sbordinf As Double, ByVal latopiatto As Double, ByVal p3() As Double, ByVal p7() As Double, ByRef ritorno As Integer,
                                                        Optional ByVal spespiatto As Double = -1, Optional ByVal descrizionetirafondo As String = "tirafondo", Optional ByVal orientamento As Double = 0,
                                                        Optional ByRef punse_gam As Integer = -1, Optional ByRef punse_dad As Integer = -1, Optional ByRef punse_pia As Integer = -1)

        ' The axis verso_z runs from p3 towards p7, and every station is an offset along it, so
        ' negative lengths move back above p3.
        Dim verso_z(2), versj(2), versk(2), versl(2), vers_x(2), puntoCima(2), puntoDadoSup(2), puntoDadoInt(2), puntoSottoPiastra(2), puntoSottoDado(2), puntoSottoMalta(2), puntoAncoraggio(2), puntoFondo(2), puntoCurva(2) As Double

        Call VettoriSpazio_cond.versore_da_segmento(p3, p7, verso_z)
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, -sbordsup) : Call VettoriSpazio_cond.puntopiuvettore(p3, puntoCima, versj)
        ' cima sits sbordsup above p3, and moving back sbordsup - 2h leaves DadoSup two nut
        ' heights above p3, so two stacked nuts fill DadoSup–DadoInt and DadoInt–p3. With dianom
        ' 20 (h 16) and sbordsup 50, cima is 50 above p3, DadoSup 32 and DadoInt 16.
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, sbordsup - 2 * vis3d_na_51_bul_altezzadado_(dianom)) : Call VettoriSpazio_cond.puntopiuvettore(puntoCima, puntoDadoSup, versj)
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, vis3d_na_51_bul_altezzadado_(dianom)) : Call VettoriSpazio_cond.puntopiuvettore(puntoDadoSup, puntoDadoInt, versj)
        ' spespias is the plate thickness measured below p3. A third nut sits directly under the
        ' plate, and the mortar layer of thickness spesmalta is measured from the plate underside.
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, spespias) : Call VettoriSpazio_cond.puntopiuvettore(p3, puntoSottoPiastra, versj)
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, vis3d_na_51_bul_altezzadado_(dianom)) : Call VettoriSpazio_cond.puntopiuvettore(puntoSottoPiastra, puntoSottoDado, versj)
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, spesmalta) : Call VettoriSpazio_cond.puntopiuvettore(puntoSottoPiastra, puntoSottoMalta, versj)

        ' spespiatto selects the anchorage: a positive value is the thickness of a square anchor
        ' plate below p7, -1 (the default) builds a hooked bar, and any other value ends the shank
        ' plainly at p7.
        If spespiatto > 0 Then
            Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, spespiatto) : Call VettoriSpazio_cond.puntopiuvettore(p7, puntoAncoraggio, versj)
            Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, sbordinf) : Call VettoriSpazio_cond.puntopiuvettore(puntoAncoraggio, puntoFondo, versj)
        ElseIf spespiatto = -1 Then
            ' These are the local axes of the bar from cima to p7, rotated by orientamento; versk
            ' gives the sideways direction of the hook.
            Call VettoriSpazio_cond.cad3d_versoriSistemaLocalAsta(puntoCima, p7, orientamento, vers_x, versk, versl)

            ' The hook crosses 2*latopiatto sideways from p7, and its straight leg then runs back
            ' up by sbordinf. For example, latopiatto 40 puts puntoAncoraggio 80 to the side.
            Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(versk, versj, 2 * latopiatto) : Call VettoriSpazio_cond.puntopiuvettore(p7, puntoAncoraggio, versj)
            Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, -sbordinf) : Call VettoriSpazio_cond.puntopiuvettore(puntoAncoraggio, puntoFondo, versj)

            ' puntoCurva lies midway across and latopiatto beyond p7 along the axis; it is the
            ' third point that shapes the curved extrusion between p7 and puntoAncoraggio.
            Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(versk, versj, latopiatto) : Call VettoriSpazio_cond.puntopiuvettore(p7, puntoCurva, versj)
            Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, latopiatto) : Call VettoriSpazio_cond.puntopiuvettore(puntoCurva, puntoCurva, versj)
        Else
        End If


        '  - ASTE
        If punse_gam = -1 Then
            Call VIS3D_DB_50_SEZIONE_INSERISCI_CERCHIO(VIS3D_DB_31_SEZIONI_NUMERO, dianom, ritorno, "|oggetto=" & descrizionetirafondo & "|estruso=gambo|")
            ' A zero ritorno after a section insert or pointer lookup abandons the whole object
            ' before any extrusion, while pointers already assigned stay set for the caller.
            If ritorno = 0 Then Exit Sub
            punse_gam = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub

            Call Vis3d_database_cond.VIS3D_DB_50_SEZIONE_INSERISCI_POLIGONO(VIS3D_DB_31_SEZIONI_NUMERO, vis3d_na_51_bul_diametrodado_(dianom), 6, ritorno, , "|oggetto=" & descrizionetirafondo & "|estruso=dado|")
            If ritorno = 0 Then Exit Sub
            punse_dad = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub

            ' The plate section is a latopiatto square; its thickness comes only from the
            ' extrusion length spespiatto.
            If spespiatto > 0 Then
                Call Vis3d_database_cond.VIS3D_DB_50_SEZIONE_INSERISCI_RETTANGOLO(VIS3D_DB_31_SEZIONI_NUMERO, latopiatto, latopiatto, ritorno, "|oggetto=" & descrizionetirafondo & "|estruso=piatto|")
                If ritorno = 0 Then Exit Sub
                punse_pia = vis3d_db_50_sezione_puntatore_(ritorno)
                If ritorno = 0 Then Exit Sub
            End If
        End If

        ' Extrusion results are not checked, so ritorno ends up holding whatever the last
        ' extrusion call left.
        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_dad, 0, puntoDadoSup, puntoDadoInt, VIS3D_NA_30_TF_COLEST, "|oggetto=" & descrizionetirafondo & "|estruso=dado|", ritorno)
        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_dad, 0, puntoDadoInt, p3, VIS3D_NA_30_TF_COLEST, "|oggetto=" & descrizionetirafondo & "|estruso=dado|", ritorno)
        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_dad, 0, puntoSottoPiastra, puntoSottoDado, VIS3D_NA_30_TF_COLEST, "|oggetto=" & descrizionetirafondo & "|estruso=dado|", ritorno)

        ' The upper shank runs from cima through the plate and mortar in the exterior colour; each
        ' part below the mortar uses COLINT.
        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_gam, 0, puntoCima, puntoSottoMalta, VIS3D_NA_30_TF_COLEST, "|oggetto=" & descrizionetirafondo & "|estruso=gambosup|", ritorno)
        If spespiatto > 0 Then
            Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_gam, 0, puntoSottoMalta, puntoFondo, VIS3D_NA_30_TF_COLINT, "|oggetto=" & descrizionetirafondo & "|estruso=gamboinf|", ritorno)

            ' Only the plate extrusion carries orientamento, turning the square about the bar
            ' axis.
            Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_pia, orientamento, p7, puntoAncoraggio, VIS3D_NA_30_TF_COLINT, "|oggetto=" & descrizionetirafondo & "|estruso=piatto|", ritorno)
        ElseIf spespiatto = -1 Then
            ' The trailing 2, 2 fill the initial and final face colour arguments. The curved piece
            ' also passes tipo 1 with puntoCurva as its third point.
            Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_gam, 0, puntoSottoMalta, p7, VIS3D_NA_30_TF_COLINT, "|oggetto=" & descrizionetirafondo & "|estruso=gamboinf|", ritorno, , 2, 2)

            Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_gam, 0, puntoAncoraggio, puntoFondo, VIS3D_NA_30_TF_COLINT, "|oggetto=" & descrizionetirafondo & "|estruso=gambosbo|", ritorno, , 2)

            Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_gam, 0, p7, puntoAncoraggio, VIS3D_NA_30_TF_COLINT, "|oggetto=" & descrizionetirafondo & "|estruso=gambocurvo|", ritorno, , 2, 2,,,,, 1, puntoCurva)

        Else
            Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_gam, 0, puntoSottoMalta, p7, VIS3D_NA_30_TF_COLINT, "|oggetto=" & descrizionetirafondo & "|estruso=gamboinf|", ritorno)
        End If

    End Sub


    Public Sub vis3d_na_50_oggetto_inserisci_bullone(ByVal dianom As Double,
                                                    ByVal p1() As Double, ByVal p2() As Double,
                                                    ByRef ritorno As Integer,
                                                    Optional ByVal descrzionebullone As String = "bullone",
                                                    Optional ByRef punse_tes As Integer = -1, Optional ByRef punse_gam As Integer = -1, Optional ByRef punse_dad As Integer = -1)

        ' p1 is the face under the head and p2 the face where the nut starts. The head extends
        ' backwards from p1 to p3, the nut forwards from p2 to p4, and the shank protrudes to p5
        ' beyond the nut. For dianom 16 that gives a head of 10.4, a nut of 12.8 and a protrusion
        ' of 8.
        Dim verso_z(2), versj(2), p3(2), p4(2), p5(2) As Double

        Call VettoriSpazio_cond.versore_da_segmento(p1, p2, verso_z)
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, -vis3d_na_51_bul_altezzatesta_(dianom)) : Call VettoriSpazio_cond.puntopiuvettore(p1, p3, versj)
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, vis3d_na_51_bul_altezzadado_(dianom)) : Call VettoriSpazio_cond.puntopiuvettore(p2, p4, versj)
        Call VettoriSpazio_cond.copia_vettore_e_fissa_lunghezza(verso_z, versj, vis3d_na_51_bul_fuoriuscita_(dianom)) : Call VettoriSpazio_cond.puntopiuvettore(p4, p5, versj)

        ' The head polygon has NROLATTES sides and the nut is a fixed hexagon, both 2*dianom
        ' across; the shank is a circle of diameter dianom.
        If punse_tes = -1 Then
            Call Vis3d_database_cond.VIS3D_DB_50_SEZIONE_INSERISCI_POLIGONO(VIS3D_DB_31_SEZIONI_NUMERO, vis3d_na_51_bul_diametrodado_(dianom), NROLATTES, ritorno, , "|oggetto=" & descrzionebullone & "|estruso=testa|")
            If ritorno = 0 Then Exit Sub
            punse_tes = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub

            Call Vis3d_database_cond.VIS3D_DB_50_SEZIONE_INSERISCI_CERCHIO(VIS3D_DB_31_SEZIONI_NUMERO, dianom, ritorno, "|oggetto=" & descrzionebullone & "|estruso=gambo|")
            If ritorno = 0 Then Exit Sub
            punse_gam = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub

            Call VIS3D_DB_50_SEZIONE_INSERISCI_POLIGONO(VIS3D_DB_31_SEZIONI_NUMERO, vis3d_na_51_bul_diametrodado_(dianom), 6, ritorno, , "|oggetto=" & descrzionebullone & "|estruso=dado|")
            If ritorno = 0 Then Exit Sub
            punse_dad = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub
        End If
        ' The shank spans p1 to p5, so it runs through the nut rather than stopping at p2.
        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_tes, 0, p3, p1, VIS3D_NA_30_BUL_COLORE, "|oggetto=" & descrzionebullone & "|estruso=testa|", ritorno)
        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_gam, 0, p1, p5, VIS3D_NA_30_BUL_COLORE, "|oggetto=" & descrzionebullone & "|estruso=gambo|", ritorno)
        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punse_dad, 0, p2, p4, VIS3D_NA_30_BUL_COLORE, "|oggetto=" & descrzionebullone & "|estruso=dado|", ritorno)

    End Sub


    Public Sub vis3d_na_50_oggetto_inserisci_profilo(ByVal p0() As Double, ByVal p1() As Double, ByVal datPro As profili.datiProfilo, ByVal orientamento As Double, ByRef ritorno As Integer,
                                                     Optional ByVal descrzioneprofilo As String = "profilo", Optional ByRef punsez As Integer = -1,
                                                     Optional ByVal colpro As Integer = -1, Optional ByVal colini As Integer = -1, Optional ByVal colfin As Integer = -1, Optional ByVal origine As Integer = -1,
                                                     Optional ByVal rotaz0_Z As Double = 0, Optional ByVal rotaz0_Y As Double = 0, Optional ByVal rotaz1_Z As Double = 0, Optional ByVal rotaz1_Y As Double = 0,
                                                     Optional ByVal tipo As Integer = 0, Optional ByVal p2() As Double = Nothing)

        ' The section is built from the profile data only on first use. origine is handed to
        ' vis3d_db_50_sezione_origine_imposta to set the section's reference point.
        If punsez = -1 Then
            Call vis3d_na_51_sezione_inserisci_profilo(VIS3D_DB_31_SEZIONI_NUMERO, datPro, ritorno, "|oggetto=" & descrzioneprofilo & "|", origine)
            If ritorno = 0 Then Exit Sub
            punsez = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub
        End If

        ' -1 means unset for each colour; any other value, including 0, is kept as given.
        If colpro = -1 Then colpro = VIS3D_NA_30_PRO_COLORE
        If colini = -1 Then colini = VIS3D_NA_30_FACCIA_SEZIONATA
        If colfin = -1 Then colfin = VIS3D_NA_30_FACCIA_SEZIONATA

        ' The rotations, tipo and p2 are forwarded unchanged to the extrusion routine.
        Call VIS3D_DB_50_ESTRUSO_INSERISCI(punsez, orientamento, p0, p1, colpro, "|oggetto=" & descrzioneprofilo & "|", ritorno, , colini, colfin, rotaz0_Z, rotaz0_Y, rotaz1_Z, rotaz1_Y, tipo, p2)
    End Sub


    Public Sub vis3d_na_50_oggetto_inserisci_saldatura(ByVal p0() As Double, ByVal p1() As Double, ByVal tipo As Integer, ByVal orientamento As Double, ByRef ritorno As Integer,
                                                       Optional ByVal descrzionesaldatura As String = "saldatura", Optional ByVal raggio As Double = 10,
                                                       Optional ByRef punsez As Integer = -1, Optional ByVal apertura As Double = 45)

        ' tipo chooses the section only when punsez is -1: 0 gives a quarter circle, 1 a
        ' semicircle, and any other value an arc of radius raggio with opening apertura. When a
        ' pointer is reused, tipo, raggio and apertura have no effect.
        If punsez = -1 Then
            If tipo = 0 Then
                Call VIS3D_DB_50_SEZIONE_INSERISCI_QUARTO_DI_CERCHIO(VIS3D_DB_31_SEZIONI_NUMERO, raggio, ritorno, "|oggetto=" & descrzionesaldatura & "|")
                If ritorno = 0 Then Exit Sub
            ElseIf tipo = 1 Then
                Call VIS3D_DB_50_SEZIONE_INSERISCI_SEMICERCHIO(VIS3D_DB_31_SEZIONI_NUMERO, raggio, ritorno, "|oggetto=" & descrzionesaldatura & "|")
                If ritorno = 0 Then Exit Sub
            Else
                Call VIS3D_DB_50_SEZIONE_INSERISCI_ARCO_DI_CERCHIO(VIS3D_DB_31_SEZIONI_NUMERO, raggio, apertura, ritorno, "|oggetto=" & descrzionesaldatura & "|")
                If ritorno = 0 Then Exit Sub
            End If
            ' The pointer is read once, after whichever of the three inserts ran.
            punsez = vis3d_db_50_sezione_puntatore_(ritorno)
            If ritorno = 0 Then Exit Sub
        End If

        Call Vis3d_database_cond.VIS3D_DB_50_ESTRUSO_INSERISCI(punsez, orientamento, p0, p1, VIS3DNA_30_SAL_COLORE, "|oggetto=" & descrzionesaldatura & "|", ritorno)
    End Sub


    Private Sub vis3d_na_51_sezione_inserisci_profilo(ByVal punsez As Integer, ByVal datPro As profili.datiProfilo, ByRef ritorno As Integer, Optional ByVal descrizione As String = "non_presente", Optional ByVal origine As Integer = -1)
        Dim numver, tippun(VIS3D_DB_30_MAXCONTORNI) As Integer, coopun(VIS3D_DB_30_MAXCONTORNI, VIS3D_DB_30_MAXVERTICI), coocen(VIS3D_DB_30_MAXCONTORNI, VIS3D_DB_30_MAXVERTICI), orifin(VIS3D_DB_30_MAXCONTORNI, VIS3D_DB_30_MAXVERTICI) As Double
        ' ritorno is set to 1 before the work and never changed, so problems in building or
        ' importing the profile never reach the caller as a zero.
        ritorno = 1
        ' CreaProfilo fills the contour arrays, sized by the database limits. They are then
        ' imported into the given slot under the profile's Nome.
        Call profili.legProf_cond.CreaProfilo(datPro, numver, tippun, coopun, coocen, orifin)
        Call vis3d_db_50_sezione_importa(punsez, numver, tippun, coopun, coocen, orifin, descrizione, datPro.Nome, 1)
        Call vis3d_db_50_sezione_origine_imposta(punsez, origine)
    End Sub


    ''' <summary>
    ''' Each dimension helper multiplies dianom by its module ratio. Only the head height is
    ''' Private; the other three are Public.
    ''' </summary>
    Private Function vis3d_na_51_bul_altezzatesta_(ByVal dianom As Double) As Double
        vis3d_na_51_bul_altezzatesta_ = VIS3D_NA_30_BUL_ALTEZZATESTA * dianom
    End Function
    Public Function vis3d_na_51_bul_altezzadado_(ByVal dianom As Double) As Double
        vis3d_na_51_bul_altezzadado_ = VIS3D_NA_30_BUL_ALTEZZADADO * dianom
    End Function
    Public Function vis3d_na_51_bul_fuoriuscita_(ByVal dianom As Double) As Double
        vis3d_na_51_bul_fuoriuscita_ = VIS3D_NA_30_BUL_FUORIUSCITA * dianom
    End Function
    Public Function vis3d_na_51_bul_diametrodado_(ByVal dianom As Double) As Double
        vis3d_na_51_bul_diametrodado_ = VIS3D_NA_30_BUL_DIAMETRODADO * dianom
    End Function

End Module
