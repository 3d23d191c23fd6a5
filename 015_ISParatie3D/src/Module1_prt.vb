' Starts the program and holds its shared state. Main fills g_dp, calls AvvioProgramma, runs the
' startup file import and then shows the main form under Application.Run, which blocks until that
' form closes. The rest of the module is process-wide state: enums plus fixed-size Public arrays
' grouped by the prefixes PR1 to PR5, which any form can read or write. Helpers load embedded JPEG
' resources and map an integer index to a six-colour palette, forwards or reversed. Nothing resets
' the arrays, so values persist until overwritten.
Imports System.IO
Imports MideVan

Module Module1_prt
    ''' <summary>
    ''' Shared program descriptor, assigned only in Main. Code that reads it before Main's first
    ''' statement runs sees Nothing.
    ''' </summary>
    Friend g_dp As EstDatiProgramma

    Public Sub Main()
        ' The category array passed here holds only "Generali", the one name CreaParametriDefault
        ' answers. Adding a category here without a matching Case there makes the default lookup
        ' return Nothing for it.
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Demo, "IS Paratie 3D", "vp", "prt", "12", {MideVan03.Chiave.IndiceModulo.ISParatie}, "0001", Nothing, { _
                                             "Generali"}, Nothing, Nothing)
        ' When the startup check fails, Main returns before the import and before any form exists,
        ' so the process ends without a window.
        If g_dp.AvvioProgramma = False Then Exit Sub

        ' Runs after g_dp is set and the check has passed, and before the message loop starts, so
        ' any import work finishes before the main form appears.
        ApriImporta.FileImportaAvvioProgramma()

        ' EnableVisualStyles has to come before any control is created, which is why it precedes
        ' New Principale.
        Application.EnableVisualStyles()
        Application.DoEvents()
        Dim principalemain As New Principale
        ' Blocks here until principalemain closes; Main then returns and the application exits.
        Application.Run(principalemain)
    End Sub

    ''' <summary>
    ''' Looks up default parameters by exact category name. Any other string, including an empty
    ''' one, falls through the Select and returns Nothing, so callers must handle a Nothing result.
    ''' </summary>
    Public Function CreaParametriDefault(ByVal nomcat As String) As MideVan.PrmParametri
        Select Case nomcat
            Case "Generali"
                Return CreaParametriDefault_Generali()
        End Select
        Return Nothing
    End Function

    Private Function CreaParametriDefault_Generali() As MideVan.PrmParametri
        Return Nothing
    End Function

#Region "dichiarazioni"
#Region "generici/grafici"
    ''' <summary>
    ''' Enum members take the values 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum tipo_carico_prt
        consentrato
        coppia
        uniforme
    End Enum

#Region "stratigrafia"

    ''' <summary>
    ''' Because the first member is 0, every element of PR2_sez_tipoSez starts as rettangolare until
    ''' it is assigned.
    ''' </summary>
    Public Enum tipo_sezione
        rettangolare
        palo
        tubo
    End Enum

    Public Enum tipo_vincP
        orizzontale
        verticale
        rotazionale
    End Enum

    ''' <summary>
    ''' nessuno is 0, so PR5_ssm_tipo holds nessuno until code sets another value.
    ''' </summary>
    Public Enum tipo_sisma
        nessuno
        utente
        DM
        OPCM
        NTC08
    End Enum

#End Region

#End Region

#End Region
#Region "variabili"

    ''' <summary>
    ''' VB array bounds are upper indices, so each (50) array has 51 slots, 0 to 50, and each (10)
    ''' array has 11. All start at 0, False or Nothing.
    ''' </summary>
    Public PR1_dx, PR1_dy As Double
    Public PR1_step_num As Integer
    Public PR1_step_scav(50) As Double
    Public PR1_step_nome(50) As String
    Public PR1_BloccaStep(50) As Boolean
    Public PR1_BloccaZone As Boolean

    Public PR1_fald As Boolean
    Public PR1_faldBloc As Boolean

    'Iterazioni PR1_strSx
    Public PR1_strSx(50, 50) As Boolean
    ''' <summary>
    ''' The (50, 50) arrays have 51 x 51 elements. Reading or writing past index 50 in either
    ''' dimension throws IndexOutOfRangeException.
    ''' </summary>
    Public PR1_strSx_num(50) As Integer
    Public PR1_strSx_Z0(50, 50) As Double
    Public PR1_strSx_txt(50, 50) As String
    Public PR1_strSx_incl(50, 50) As Double
    Public PR1_strSx_C(50, 50) As Double
    Public PR1_strSx_Phi(50, 50) As Double
    Public PR1_strSx_Su(50, 50) As Double
    Public PR1_strSx_Vdr(50, 50) As Boolean
    Public PR1_strSx_Vculomb(50, 50) As Boolean
    Public PR1_strSx_Vculomb_inc(50, 50) As Double
    Public PR1_strSx_Vnavfac(50, 50) As Boolean
    Public PR1_strSx_Vnavfac_inc(50, 50) As Double

    'Iterazioni PR1_strCn
    Public PR1_strCn_num(50) As Integer
    Public PR1_strCn_Z0(50, 50) As Double
    Public PR1_strCn_txt(50, 50) As String
    Public PR1_strCn_C(50, 50) As Double
    Public PR1_strCn_Phi(50, 50) As Double
    Public PR1_strCn_Su(50, 50) As Double
    Public PR1_strCn_Vdr(50, 50) As Boolean

    'Iterazioni PR1_strDx
    Public PR1_strDx_num(50) As Integer
    Public PR1_strDx_Z0(50, 50) As Double
    Public PR1_strDx_txt(50, 50) As String
    Public PR1_strDx_incl(50, 50) As Double
    Public PR1_strDx_C(50, 50) As Double
    Public PR1_strDx_Phi(50, 50) As Double
    Public PR1_strDx_Su(50, 50) As Double
    Public PR1_strDx_Vdr(50, 50) As Boolean
    Public PR1_strDx_Vculomb(50, 50) As Boolean
    Public PR1_strDx_Vculomb_inc(50, 50) As Double
    Public PR1_strDx_Vnavfac(50, 50) As Boolean
    Public PR1_strDx_Vnavfac_inc(50, 50) As Double

    'Spessori Falda
    Public PR1_faldSx_alt(50) As Double
    Public PR1_faldCn_alt1(50) As Double
    Public PR1_faldCn_alt2(50) As Double
    Public PR1_faldCn_alt(50) As Double
    Public PR1_faldDx_alt(50) As Double

    ''' <summary>
    ''' The PR2_sez arrays are parallel: the same index addresses one entry across all of them, so
    ''' insertions and removals must move every array together.
    ''' </summary>
    Public PR2_sez_numSez As Integer
    Public PR2_sez_tipoSez(50) As tipo_sezione
    Public PR2_sez_int(50) As Double
    Public PR2_sez_rett_B(50) As Double
    Public PR2_sez_rett_H(50) As Double
    Public PR2_sez_pal_R(50) As Double
    Public PR2_sez_tubo_Ri(50) As Double
    Public PR2_sez_tubo_Re(50) As Double
    Public PR2_Z_1(50) As Double
    Public PR2_Y_1(50) As Double
    Public PR2_Z_2(50) As Double
    Public PR2_Y_2(50) As Double
    Public PR2_Z_3(50) As Double
    Public PR2_Y_3(50) As Double
    Public PR2_Z_4(50) As Double
    Public PR2_Y_4(50) As Double

    Public PR2_fer_Num(50) As Integer
    Public PR2_fer_Diam(50, 50) As Double
    Public PR2_fer_Z(50, 50) As Double
    Public PR2_fer_y(50, 50) As Double

    Public PR2_prtSx As Boolean
    ''' <summary>
    ''' These PR2_prtSx and PR2_prtDx arrays have 11 slots, fewer than the 51 used elsewhere, so
    ''' loops shared with the larger arrays must not run past index 10 here.
    ''' </summary>
    Public PR2_prtSx_punSez(10) As Integer
    Public PR2_prtSx_punSezV(10) As Integer
    Public PR2_prtSx_sezDiv(10) As Integer
    Public PR2_prtSx_Z0sez(10) As Double

    Public PR2_prtSx_Dz As Double
    Public PR2_prt_dist As Double
    Public PR2_prtSx_numConc As Integer
    Public PR2_prtSx_lung As Double

    Public PR2_prtDx_punSez(10) As Integer
    Public PR2_prtDx_punSezV(10) As Integer
    Public PR2_prtDx_sezDiv(10) As Integer
    Public PR2_prtDx_Z0sez(10) As Double

    Public PR2_prtDx_numConc As Integer
    Public PR2_prtDx_Dz As Double
    Public PR2_prtDx_lung As Double


    ''' <summary>
    ''' The PR3_vp arrays are parallel, one index per entry, with 51 slots each.
    ''' </summary>
    Public PR3_vp_num As Integer
    Public PR3_vp_tipo(50) As tipo_vincP
    Public PR3_vp_valImp(50) As Double
    Public PR3_vp_DxSx(50) As Integer
    Public PR3_vp_Z0(50) As Double
    Public PR3_vp_stpIns(50) As Double
    Public PR3_vp_stpEli(50) As Double


    Public PR4_schVin_num As Integer
    Public PR4_tirSx_num As Integer
    Public PR4_tirDx_num As Integer
    Public PR4_pun_num As Integer

    Public PR4_schVin_phi(50) As Double

    ''' <summary>
    ''' The PR4_tirSx and PR4_tirDx groups mirror each other field for field; a change to one
    ''' group's layout normally needs the same change in the other.
    ''' </summary>
    Public PR4_tirSx_stpIns(50) As Integer
    Public PR4_tirSx_stpEli(50) As Integer
    Public PR4_tirSx_Z0(50) As Double
    Public PR4_tirSx_inc(50) As Double
    Public PR4_tirSX_lunLib(50) As Double
    Public PR4_tirSx_lunSig(50) As Double
    Public PR4_tirSx_Aacc(50) As Double
    Public PR4_tirSx_Abul(50) As Double
    Public PR4_tirSx_tr_sez(50) As Integer
    Public PR4_tirSx_numM(50) As Double
    Public PR4_tirSx_schVin(50) As Integer

    Public PR4_tirDx_stpIns(50) As Integer
    Public PR4_tirDx_stpEli(50) As Integer
    Public PR4_tirDx_Z0(50) As Double
    Public PR4_tirDx_inc(50) As Double
    Public PR4_tirDX_lunLib(50) As Double
    Public PR4_tirDx_lunSig(50) As Double
    Public PR4_tirDx_Aacc(50) As Double
    Public PR4_tirDx_Abul(50) As Double
    Public PR4_tirDx_tr_sez(50) As Integer
    Public PR4_tirDx_numM(50) As Double
    Public PR4_tirDx_schVin(50) As Integer

    Public PR4_pun_Z0(50) As Double
    Public PR4_pun_lung(50) As Double
    Public PR4_pun_rot(50) As Double
    Public PR4_pun_stpIns(50) As Integer
    Public PR4_pun_stpEli(50) As Integer
    Public PR4_pun_sez(50) As Integer


    Public PR5_cNasDx_num As Integer
    Public PR5_cNasSx_num As Integer

    ''' <summary>
    ''' The PR5_cNasDx/PR5_cNasSx and PR5_cUnifDx/PR5_cUnifSx groups are parallel arrays with 51
    ''' slots, indexed the same way within each group.
    ''' </summary>
    Public PR5_cNasDx_Z0(50) As Double
    Public PR5_cNasDx_dist(50) As Double
    Public PR5_cNasDx_larg(50) As Double
    Public PR5_cNasDx_int1(50) As Double
    Public PR5_cNasDx_int2(50) As Double
    Public PR5_cNasDx_stpIns(50) As Integer
    Public PR5_cNasDx_stpEli(50) As Integer

    Public PR5_cNasSx_Z0(50) As Double
    Public PR5_cNasSx_dist(50) As Double
    Public PR5_cNasSx_larg(50) As Double
    Public PR5_cNasSx_int1(50) As Double
    Public PR5_cNasSx_int2(50) As Double
    Public PR5_cNasSx_stpIns(50) As Integer
    Public PR5_cNasSx_stpEli(50) As Integer

    Public PR5_cUnifDx_num As Integer
    Public PR5_cUnifDx_Z0(50) As Double
    Public PR5_cUnifDx_int(50) As Double
    Public PR5_cUnifDx_stpIns(50) As Integer
    Public PR5_cUnifDx_stpEli(50) As Integer

    Public PR5_cUnifSx_num As Integer
    Public PR5_cUnifSx_Z0(50) As Double
    Public PR5_cUnifSx_int(50) As Double
    Public PR5_cUnifSx_stpIns(50) As Integer
    Public PR5_cUnifSx_stpEli(50) As Integer

    Public PR5_ssm_tipo As tipo_sisma
    Public PR5_ssm_ConcDis As Integer
    Public PR5_ssm_TotSez As Integer
    Public PR5_ssm_lung As Double
    Public PR5_ssm_stpIns As Integer
    Public PR5_ssm_stpEli As Integer

    Public PR5_tirDx_Vscud As Double
    Public PR5_tirSx_Vscud As Double

#End Region
#Region "immagini"


    Friend Function Riv_1() As Image
        ' GetManifestResourceStream matches the full manifest name exactly and returns Nothing
        ' when no resource matches, and Image.FromStream then throws. Renaming the JPEG or the
        ' root namespace breaks this call. Each call builds a new Image from a new stream.
        Dim stream As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("IS_Paratie_3D.riv1.jpg")
        Riv_1 = Image.FromStream(stream, True)
    End Function
    Friend Function Riv_ter() As Image
        Dim stream As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("IS_Paratie_3D.ter2.jpg")
        Riv_ter = Image.FromStream(stream, True)
    End Function
    Friend Function Riv_ebr() As Image
        Dim stream As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("IS_Paratie_3D.erb.jpg")
        Riv_ebr = Image.FromStream(stream, True)
    End Function
    Friend Function Riv_cls() As Image
        Dim stream As System.IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("IS_Paratie_3D.cls1.jpg")
        Riv_cls = Image.FromStream(stream, True)
    End Function

#End Region
#Region "costanti"
    'Costanti
    Public Const DIM001 As Long = 50 'PR1_step_scav(MaxIter)
    Public Const DIM002 As Long = 50 'PR1_step_nome(MaxIter)
    Public Const DIM003 As Long = 50 'PR1_BloccaStep(MaxIter)
    ''' <summary>
    ''' DIM004 and DIM005 are 10, matching the (10) bound of the PR2_prtSx_punSez and
    ''' PR2_prtSx_punSezV arrays. The other constants are 50. The arrays are declared with literal
    ''' bounds rather than with these constants, so resizing an array means editing both places.
    ''' </summary>
    Public Const DIM004 As Long = 10 'PR2_prtSx_punSez(10)
    Public Const DIM005 As Long = 10 'PR2_prtSx_punSezV(10)
    Public Const DIM007 As Long = 50 'PR1_strSx(MaxIter, MaxIter)
    Public Const DIM008 As Long = 50 'PR1_strSx_num(MaxIter)
    Public Const DIM009 As Long = 50 'PR1_strSx_Z0(MaxIter, MaxIter)
    Public Const DIM010 As Long = 50 'PR2_sez_tipoSez(MaxIter)
    Public Const DIM011 As Long = 50 'PR2_sez_int(MaxIter)
    Public Const DIM017 As Long = 50 'PR3_vp_tipo(MaxIter)
    Public Const DIM006 As Long = 50
    Public Const DIM012 As Long = 50
    Public Const DIM013 As Long = 50
    Public Const DIM014 As Long = 50
    Public Const DIM015 As Long = 50
    Public Const DIM016 As Long = 50
    Public Const DIM018 As Long = 50
    Public Const DIM019 As Long = 50
#End Region
#Region "form/listbox"
    'Form/Listbox

#End Region
#Region "funzioni"
    ''' <summary>
    ''' Returns one of six colours, and the cycle repeats once: index i and i + 6 give the same
    ''' colour for i from 0 to 5. For example colori(7) and colori(1) are both (140, 7, 184).
    ''' Negative indices and indices above 11 return black.
    ''' </summary>
    Function colori(ByVal ind As Integer) As Color
        Select Case ind
            Case 0
                Return Color.FromArgb(255, 88, 14, 210)
            Case 1
                Return Color.FromArgb(255, 140, 7, 184)
            Case 2
                Return Color.FromArgb(255, 185, 8, 152)
            Case 3
                Return Color.FromArgb(255, 227, 28, 97)
            Case 4
                Return Color.FromArgb(255, 236, 52, 43)
            Case 5
                Return Color.FromArgb(255, 240, 90, 20)

            Case 6
                Return Color.FromArgb(255, 88, 14, 210)
            Case 7
                Return Color.FromArgb(255, 140, 7, 184)
            Case 8
                Return Color.FromArgb(255, 185, 8, 152)
            Case 9
                Return Color.FromArgb(255, 227, 28, 97)
            Case 10
                Return Color.FromArgb(255, 236, 52, 43)
            Case 11
                Return Color.FromArgb(255, 240, 90, 20)

            Case Else
                Return Color.Black

                '88-140-185-227-236-240
        End Select
    End Function

    ''' <summary>
    ''' Gives the same palette in reverse, so coloriInv(i) equals colori(11 - i) for i from 0 to 11.
    ''' For example coloriInv(3) returns (185, 8, 152), the same as colori(8). Indices outside 0 to
    ''' 11 also return black.
    ''' </summary>
    Function coloriInv(ByVal ind As Integer) As Color
        Select Case ind
            Case 11
                Return Color.FromArgb(255, 88, 14, 210)
            Case 10
                Return Color.FromArgb(255, 140, 7, 184)
            Case 9
                Return Color.FromArgb(255, 185, 8, 152)
            Case 8
                Return Color.FromArgb(255, 227, 28, 97)
            Case 7
                Return Color.FromArgb(255, 236, 52, 43)
            Case 6
                Return Color.FromArgb(255, 240, 90, 20)

            Case 5
                Return Color.FromArgb(255, 88, 14, 210)
            Case 4
                Return Color.FromArgb(255, 140, 7, 184)
            Case 3
                Return Color.FromArgb(255, 185, 8, 152)
            Case 2
                Return Color.FromArgb(255, 227, 28, 97)
            Case 1
                Return Color.FromArgb(255, 236, 52, 43)
            Case 0
                Return Color.FromArgb(255, 240, 90, 20)
            Case Else
                Return Color.Black

                '88-140-185-227-236-240
        End Select
    End Function

#End Region

End Module
