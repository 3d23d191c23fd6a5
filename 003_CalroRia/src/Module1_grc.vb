' Holds the whole state of a rock-mass classification and rock-slope stability program as public
' module fields, together with the routines that fill and evaluate those fields. Main builds the
' program descriptor g_dp, checks that the graphics libraries are present, resets every field
' through ResetTutto, may import a rockfall section named on the command data, and then runs
' Form1, which reads and writes these same fields. The classification scores (RMR, RMR89, Q, GSI,
' RQD, SMR) are table lookups over enum choices kept in *_scelto fields, which the Calcola
' functions then add or multiply. Wedge stability combines the joint orientations and block
' vertices in the stc_* fields and runs five EquilCuneo load cases, each also with seismic
' coefficients; planar sliding works from the st2d_* fields. g_dp must exist before any reset
' runs, because the resets write its file name and read its demo flag.
Imports MideVan

Public Module Module1_grc
    ''' <summary>
    ''' Program descriptor shared by the start-up, reset and import code. ResetTutto writes its
    ''' NomeFile, ResetDatiGiaciture reads DemoAttiva, and the import reads DatiCmd, DirProgra and
    ''' TitoloProg, so it must be assigned before any of those routines run.
    ''' </summary>
    Friend g_dp As EstDatiProgramma
    'Main
    <STAThread()>
    Public Sub Main()
        ' Impostazione modulo IS-Core
        Dim ind(0) As MideVan03.Chiave.IndiceModulo
        ' VB array bounds are inclusive, so ind(0) declares exactly one slot. That single entry
        ' names the module this executable enables and is passed to EstDatiProgramma.
        ind(0) = MideVan03.Chiave.IndiceModulo.CalroRia

        ' Privilege string handed to the descriptor along with the Demo protection level.
        Const privilegiDemo As String = "0001"

        ' Informazioni programma
        g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Demo, "IS GeoRocce", "gr", "grc", "16", ind, privilegiDemo, Nothing, Nothing, Nothing, Nothing)
        ' AvvioProgramma decides whether start-up may go on. On False, Main returns before any
        ' data is reset and before any form is created.
        If Not g_dp.AvvioProgramma Then
            Return
        End If

        Dim trovato_Xna As Boolean = False
        ' An exception from the library probe counts as absence, so a broken installation takes
        ' the same path as a missing one.
        Try
            trovato_Xna = EstXna.TestXnaV4
        Catch ex As Exception
            trovato_Xna = False
        End Try
        ' Without the libraries the program never reaches the form. The user may choose to open
        ' the download page, but Main returns whichever answer is given.
        If Not trovato_Xna Then
            Dim msg As String
            msg = "Questo programma necessita delle librerie ""DirectX 9"" e ""XNA 4"" di Microsoft."
            msg &= Environment.NewLine
            msg &= "Si desidera scaricarle dal sito ufficiale?"
            If MessageBox.Show(msg, "Librerie mancanti", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                ' Starting a process on a web address asks the shell to open it in the default
                ' browser. Any failure to launch is swallowed, because Main exits right afterwards
                ' anyway.
                Try
                    Dim proc As New System.Diagnostics.Process
                    proc.StartInfo.FileName = "http://www.microsoft.com/en-us/download/details.aspx?id=20914"
                    proc.Start()
                Catch ex As Exception

                End Try
            End If
            Return
        End If

        ' ResetTutto must run before the import so that an imported section overwrites the
        ' rockfall defaults, not the other way round.
        ResetTutto()
        FileImportaAvvioProgramma()

        ' Esecuzione
        Application.EnableVisualStyles()
        ' EnableVisualStyles has to be called before the first form is created. Application.Run
        ' then blocks until Form1 closes, which ends Main.
        Dim frm As New Form1
        Application.Run(frm)
    End Sub

    'Tolleranza geometrica zero
    Public Const NULLO As Double = 0.000001

    'Default Numero cifre significative
    Public Const NCS_DA_DXF As Integer = 2
    Public Const NCS_DA_MOUSE As Integer = 2

    'Tolleranza geometrica zero in import da dxf
    Public Const NULLO_DA_DXF As Double = 0.000001

    'CADUTA MASSI SOLIDO SFERICO INDEFORMABILE

    'Distanza massima tra arco concava e rettilineo corda in metri
    Public Const DISTANZAMAXARCHI As Integer = 1

    'GRAFICI
    'Suddivisione massima assi coordinati
    Public Const SUDDMAXARCHI As Integer = 20
    'Suddivisione minima assi coordinati
    Public Const SUDDMINARCHI As Integer = 5


    '------------------------
    ' Limiti superiori array
    '------------------------

    'Giaciture mark1
    Public Const DIM001 As Integer = 500
    ''' <summary>
    ''' Each DIMnnn is used as the upper bound in an array declaration, and VB bounds are inclusive.
    ''' An array declared with DIM001 (500) therefore has 501 slots, indices 0 to 500.
    ''' </summary>
    Public Const DIM002 As Integer = 81
    Public Const DIM003 As Integer = 20
    Public Const DIM004 As Integer = 20
    ''' <summary>
    ''' DIM005 is the capacity of the rockfall profile arrays; ImportaDaGeoMassi clamps the imported
    ''' point count to this value.
    ''' </summary>
    Public Const DIM005 As Integer = 1000
    ''' <summary>
    ''' DIM006 sizes the terrain-type and barrier arrays at 31 slots. The importer clamps both
    ''' counts to 30, which equals this bound.
    ''' </summary>
    Public Const DIM006 As Integer = 30

    Public Const DIM007 As Integer = 30
    'Giaciture Markin

    Public Const DIM008 As Integer = 5000
    'giaciture markale!!!
    Public Const DIM009 As Integer = 2000
    'densita
    Public Const DIM010 As Integer = 5000
    Public Const DIM011 As Integer = 100
    Public Const DIM012 As Integer = 100000
    Public Const DIM013 As Integer = 600000

    '------------------------
    ' RMR
    '------------------------
    Public Enum ClasseRilevataRMR
        ''' <summary>
        ''' Classes start at 1, so a variable never assigned (value 0) falls to the Case Else text
        ''' in TestoClasseRMR.
        ''' </summary>
        MoltoScadente = 1
        Scadente = 2
        Discreta = 3
        Buona = 4
        Ottima = 5
    End Enum

    ''' <summary>
    ''' Maps a class to its upper-case label. Any value outside 1 to 5 yields INDETERMINATA, for
    ''' example an unassigned variable holding 0.
    ''' </summary>
    Public Function TestoClasseRMR(ByVal c As ClasseRilevataRMR) As String
        Select Case c
            Case ClasseRilevataRMR.MoltoScadente
                Return "MOLTO SCADENTE"
            Case ClasseRilevataRMR.Scadente
                Return "SCADENTE"
            Case ClasseRilevataRMR.Discreta
                Return "DISCRETA"
            Case ClasseRilevataRMR.Buona
                Return "BUONA"
            Case ClasseRilevataRMR.Ottima
                Return "OTTIMA"
            Case Else
                Return "INDETERMINATA"
        End Select
    End Function

    ''' <summary>
    ''' Every choice enum reserves 0 for NonScelto, the value the reset routines write. The scoring
    ''' lookups have no case for it, so an unchosen parameter scores 0.
    ''' </summary>
    Public Enum RMRSceltaP5
        NonScelto = 0
        Nessuna = 1
        MinoreDi10 = 2
        Tra10E25 = 3
        Tra25E125 = 4
        MaggioreDi125 = 5
    End Enum
    ''' <summary>
    ''' The orientation adjustment needs two choices, the type of work and the joint inclination.
    ''' RMRCalcolaP6 reads both.
    ''' </summary>
    Public Enum RMRSceltaP6tipoOpera
        NonScelto = 0
        Gallerie = 1
        Fondazioni = 2
        Pendii = 3
    End Enum
    Public Enum RMRSceltaP6tipoInclinazione
        NonScelto = 0
        MoltoFavorevole = 1
        Favorevole = 2
        Mediocre = 3
        Sfavorevole = 4
        MoltoSfavorevole = 5
    End Enum
    ''' <summary>
    ''' Intervals run from the highest to the lowest range, so larger enum values map to smaller
    ''' scores in RMRCalcolaP1.
    ''' </summary>
    Public Enum RMRSceltaP1
        NonScelto = 0
        MaggioreDi250 = 1
        Tra100E250 = 2
        Tra50E100 = 3
        Tra25E50 = 4
        Tra5E25 = 5
        Tra1E5 = 6
        MinoreDi1 = 7
    End Enum
    Public Enum RMRSceltaP2
        NonScelto = 0
        Tra90E100 = 1
        Tra75E90 = 2
        Tra50E75 = 3
        Tra25E50 = 4
        MinoreDi25 = 5
    End Enum
    Public Enum RMRSceltaP3
        NonScelto = 0
        MaggioreDi2 = 1
        Tra0p6E2 = 2
        Tra0p2E0p6 = 3
        Tra60E200 = 4
        MinoreDi60 = 5
    End Enum
    Public Enum RMRSceltaP4
        NonScelto = 0
        MoltoScabre = 1
        PocoScabreD = 2
        PocoScabreS = 3
        Lisce = 4
        RiempS = 5
    End Enum

    ''' <summary>
    ''' User choices for the RMR form. RMRCalcola and CalcolaSMR read them, and ResetDatiRMR returns
    ''' them all to NonScelto.
    ''' </summary>
    Public rmr_p1_scelto As RMRSceltaP1
    Public rmr_p2_scelto As RMRSceltaP2
    Public rmr_p3_scelto As RMRSceltaP3
    Public rmr_p4_scelto As RMRSceltaP4
    Public rmr_p5_scelto As RMRSceltaP5
    Public rmr_p6i_scelto As RMRSceltaP6tipoInclinazione
    Public rmr_p6o_scelto As RMRSceltaP6tipoOpera
    ''' <summary>
    ''' Stores the RMR total kept by the caller; RSRCalcola converts it when its rmr flag is set.
    ''' </summary>
    Public rmr_calcolato As Integer
    Public rmr_compilato As Boolean

    ''' <summary>
    ''' Score table for the first parameter: 15, 12, 7, 4, 2, 1 and 0 from MaggioreDi250 down to
    ''' MinoreDi1. If no case matches, NonScelto included, r keeps its default of 0.
    ''' </summary>
    Public Function RMRCalcolaP1() As Integer
        Dim r As Integer
        Select Case rmr_p1_scelto
            Case RMRSceltaP1.MaggioreDi250
                r = 15
            Case RMRSceltaP1.Tra100E250
                r = 12
            Case RMRSceltaP1.Tra50E100
                r = 7
            Case RMRSceltaP1.Tra25E50
                r = 4
            Case RMRSceltaP1.Tra5E25
                r = 2
            Case RMRSceltaP1.Tra1E5
                r = 1
            Case RMRSceltaP1.MinoreDi1
                r = 0
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Returns 20, 17, 13, 8 or 3 for the five intervals, and 0 for NonScelto.
    ''' </summary>
    Public Function RMRCalcolaP2() As Integer
        Dim r As Integer
        Select Case rmr_p2_scelto
            Case RMRSceltaP2.Tra90E100
                r = 20
            Case RMRSceltaP2.Tra75E90
                r = 17
            Case RMRSceltaP2.Tra50E75
                r = 13
            Case RMRSceltaP2.Tra25E50
                r = 8
            Case RMRSceltaP2.MinoreDi25
                r = 3
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Returns 20, 15, 10, 8 or 5 from MaggioreDi2 down to MinoreDi60, and 0 when nothing is
    ''' chosen.
    ''' </summary>
    Public Function RMRCalcolaP3() As Integer
        Dim r As Integer
        Select Case rmr_p3_scelto
            Case RMRSceltaP3.MaggioreDi2
                r = 20
            Case RMRSceltaP3.Tra0p6E2
                r = 15
            Case RMRSceltaP3.Tra0p2E0p6
                r = 10
            Case RMRSceltaP3.Tra60E200
                r = 8
            Case RMRSceltaP3.MinoreDi60
                r = 5
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Returns 30, 25, 20, 10 or 0. RiempS also scores 0, so a zero result does not tell RiempS
    ''' apart from NonScelto.
    ''' </summary>
    Public Function RMRCalcolaP4() As Integer
        Dim r As Integer
        Select Case rmr_p4_scelto
            Case RMRSceltaP4.MoltoScabre
                r = 30
            Case RMRSceltaP4.PocoScabreD
                r = 25
            Case RMRSceltaP4.PocoScabreS
                r = 20
            Case RMRSceltaP4.Lisce
                r = 10
            Case RMRSceltaP4.RiempS
                r = 0
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Returns 15 for Nessuna down to 0 for MaggioreDi125. NonScelto also scores 0.
    ''' </summary>
    Public Function RMRCalcolaP5() As Integer
        Dim r As Integer
        Select Case rmr_p5_scelto
            Case RMRSceltaP5.Nessuna
                r = 15
            Case RMRSceltaP5.MinoreDi10
                r = 10
            Case RMRSceltaP5.Tra10E25
                r = 7
            Case RMRSceltaP5.Tra25E125
                r = 4
            Case RMRSceltaP5.MaggioreDi125
                r = 0
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Two-level lookup: the inclination picks the row and the type of work picks the column. The
    ''' result is 0 or negative, down to −60 for MoltoSfavorevole on Pendii. If either choice is
    ''' NonScelto the result is 0, the same as the MoltoFavorevole row.
    ''' </summary>
    Public Function RMRCalcolaP6() As Integer
        Dim r As Integer
        Select Case rmr_p6i_scelto
            Case RMRSceltaP6tipoInclinazione.MoltoFavorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = 0
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = 0
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = 0
                End Select
            Case RMRSceltaP6tipoInclinazione.Favorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -2
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -2
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -5
                End Select
            Case RMRSceltaP6tipoInclinazione.Mediocre
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -5
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -7
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -25
                End Select
            Case RMRSceltaP6tipoInclinazione.Sfavorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -10
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -15
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -50
                End Select
            Case RMRSceltaP6tipoInclinazione.MoltoSfavorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -12
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -25
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -60
                End Select
        End Select
        Return r
    End Function

    ''' <summary>
    ''' Upper limits are inclusive: 20 is MoltoScadente, 21 is Scadente, 80 is Buona and 81 is
    ''' Ottima. Negative totals, possible once P6 subtracts, fall into the first class.
    ''' </summary>
    Public Function RMRClasse(ByVal rmr As Integer) As ClasseRilevataRMR
        If rmr <= 20 Then
            Return ClasseRilevataRMR.MoltoScadente
        ElseIf rmr <= 40 Then
            Return ClasseRilevataRMR.Scadente
        ElseIf rmr <= 60 Then
            Return ClasseRilevataRMR.Discreta
        ElseIf rmr <= 80 Then
            Return ClasseRilevataRMR.Buona
        Else
            Return ClasseRilevataRMR.Ottima
        End If
    End Function

    ''' <summary>
    ''' Plain sum of the six lookups. It reads only the rmr_* choice fields and does not store the
    ''' result. With every choice made, the best case is 15+20+20+30+15+0 = 100 and the worst is
    ''' 0+3+5+0+0−60 = −52.
    ''' </summary>
    Public Function RMRCalcola() As Integer
        Dim p1 As Integer = RMRCalcolaP1()
        Dim p2 As Integer = RMRCalcolaP2()
        Dim p3 As Integer = RMRCalcolaP3()
        Dim p4 As Integer = RMRCalcolaP4()
        Dim p5 As Integer = RMRCalcolaP5()
        Dim p6 As Integer = RMRCalcolaP6()

        Return p1 + p2 + p3 + p4 + p5 + p6
    End Function

    '------------------------
    ' Q
    '------------------------
    Public Enum ClasseRilevataQ
        ''' <summary>
        ''' Nine classes numbered 1 to 9; QClasse picks one of them by thresholds on the integer Q.
        ''' </summary>
        EccezzionalmenteScadente = 1
        EstremamenteScadente = 2
        MoltoScadente = 3
        Scadente = 4
        Discreta = 5
        Buona = 6
        MoltoBuona = 7
        EstremamenteBuona = 8
        EccezzionalmenteBuona = 9
    End Enum

    ''' <summary>
    ''' Label for each class. Values outside 1 to 9, such as 0, give INDETERMINATA.
    ''' </summary>
    Public Function TestoClasseQ(ByVal d As ClasseRilevataQ) As String
        Select Case d
            Case ClasseRilevataQ.EccezzionalmenteScadente
                Return "ECCEZIONALMENTE SCADENTE"
            Case ClasseRilevataQ.EstremamenteScadente
                Return "ESTREMAMENTE SCADENTE"
            Case ClasseRilevataQ.MoltoScadente
                Return "MOLTO SCADENTE"
            Case ClasseRilevataQ.Scadente
                Return "SCADENTE"
            Case ClasseRilevataQ.Discreta
                Return "DISCRETA"
            Case ClasseRilevataQ.Buona
                Return "BUONA"
            Case ClasseRilevataQ.MoltoBuona
                Return "MOLTO BUONA"
            Case ClasseRilevataQ.EstremamenteBuona
                Return "ESTREMAMENTE BUONA"
            Case ClasseRilevataQ.EccezzionalmenteBuona
                Return "ECCEZIONALMENTE BUONA"
            Case Else
                Return "INDETERMINATA"
        End Select
    End Function

    Public Enum QqualitàRQD
        Eccellente = 1
        Buona = 2
        Discreta = 3
        Scadente = 4
        MoltoScadente = 5
    End Enum

    ''' <summary>
    ''' Lower limits are exclusive. 91 to 100 is Eccellente, 90 and 76 are Buona, 75 is Discreta, 50
    ''' is Scadente, and 25 or less is MoltoScadente.
    ''' </summary>
    Public Function RQDqualità(ByVal q_rqd As Integer) As QqualitàRQD
        If q_rqd > 90 Then
            Return QqualitàRQD.Eccellente
        ElseIf q_rqd > 75 Then
            Return QqualitàRQD.Buona
        ElseIf q_rqd > 50 Then
            Return QqualitàRQD.Discreta
        ElseIf q_rqd > 25 Then
            Return QqualitàRQD.Scadente
        Else
            Return QqualitàRQD.MoltoScadente
        End If
    End Function

    ''' <summary>
    ''' Labels are in mixed case, unlike the class texts. Any value outside 1 to 5 gives
    ''' INDETERMINATO.
    ''' </summary>
    Public Function TestoQualitàRQD(ByVal c As QqualitàRQD) As String
        Select Case c
            Case QqualitàRQD.Eccellente
                Return "Eccellente"
            Case QqualitàRQD.Buona
                Return "Buona"
            Case QqualitàRQD.Discreta
                Return "Discreta"
            Case QqualitàRQD.Scadente
                Return "Scadente"
            Case QqualitàRQD.MoltoScadente
                Return "Molto Scadente"
            Case Else
                Return "INDETERMINATO"
        End Select
    End Function

    ''' <summary>
    ''' Alteration choices, which QCalcolaJa turns into factors from 0.75 to 15.
    ''' </summary>
    Public Enum QSceltaJa
        NonScelto = 0
        RiempImpNonRamm = 1
        ParetiNonAlt = 2
        LembiDebAlt = 3
        PatinaSiltosa = 4
        PatinaPocaArg = 5
        ParticelleDiSabbia = 6
        RiempArgillosiF = 7
        RiempArgillosiM = 8
        RiempArgilla = 9
        ZonaDIRoccia = 10
        ZonaArgillaSil = 11
        ZonaArgilla = 12
    End Enum
    ''' <summary>
    ''' Joint-set choices, which QCalcolaJn turns into factors rising from 0.75 for Massivo to 20
    ''' for RocciaFrant.
    ''' </summary>
    Public Enum QSceltaJn
        NonScelto = 0
        Massivo = 1
        UnaFam = 2
        UnaFamR = 3
        DueFam = 4
        DueFamR = 5
        TreFam = 6
        TreFamR = 7
        PiuDiTreFam = 8
        RocciaFrant = 9
    End Enum
    Public Enum QSceltaJr
        NonScelto = 0
        Discont = 1
        ScabriOnd = 2
        PianiOnd = 3
        LevigOnd = 4
        ScabriPiani = 5
        LisciPiani = 6
        LevigatiPiani = 7
        ZonaConArg = 8
        RocciaFratt = 9
    End Enum
    Public Enum QSceltaJw
        NonScelto = 0
        SenzaA = 1
        AcquaMediaEDilav = 2
        AcquaNotevole = 3
        AcquaNotevoleEDilav = 4
        AcEccezzInPiu = 5
        AcEccInMeno = 6
    End Enum
    Public Enum QSceltaSRF
        NonScelto = 0
        RocciaScioltConArg = 1
        RocciaSciolt = 2
        BassaCop = 3
        RocciaFratt = 4
    End Enum


    ''' <summary>
    ''' Inputs of the Q form. q_rqd is the integer numerator used by QCalcola, and the five choice
    ''' fields feed QCalcolaJa through QCalcolaSRF.
    ''' </summary>
    Public q_rqd As Integer
    Public q_jv As Double
    Public q_ja_scelto As QSceltaJa
    Public q_jn_scelto As QSceltaJn
    Public q_jr_scelto As QSceltaJr
    Public q_jw_scelto As QSceltaJw
    Public q_srf_scelto As QSceltaSRF
    Public q_calcolato As Integer
    Public q_compilato As Boolean

    ''' <summary>
    ''' Alteration factor for each choice. The table does not grow with the enum order (ZonaDIRoccia
    ''' gives 9, ZonaArgillaSil gives 5). NonScelto leaves 0, and this value becomes a divisor in
    ''' QCalcola.
    ''' </summary>
    Public Function QCalcolaJa() As Double
        Dim ja As Double
        Select Case q_ja_scelto
            Case QSceltaJa.RiempImpNonRamm
                ja = 0.75
            Case QSceltaJa.ParetiNonAlt
                ja = 1
            Case QSceltaJa.LembiDebAlt
                ja = 2
            Case QSceltaJa.PatinaSiltosa
                ja = 3
            Case QSceltaJa.PatinaPocaArg
                ja = 4
            Case QSceltaJa.ParticelleDiSabbia
                ja = 4
            Case QSceltaJa.RiempArgillosiF
                ja = 6
            Case QSceltaJa.RiempArgillosiM
                ja = 8
            Case QSceltaJa.RiempArgilla
                ja = 10
            Case QSceltaJa.ZonaDIRoccia
                ja = 9
            Case QSceltaJa.ZonaArgillaSil
                ja = 5
            Case QSceltaJa.ZonaArgilla
                ja = 15
        End Select
        Return ja
    End Function

    ''' <summary>
    ''' The factor rises from 0.75 to 20 in enum order. NonScelto gives 0, which again ends up as a
    ''' divisor in QCalcola.
    ''' </summary>
    Public Function QCalcolaJn() As Double
        Dim jn As Double
        Select Case q_jn_scelto
            Case QSceltaJn.Massivo
                jn = 0.75
            Case QSceltaJn.UnaFam
                jn = 2
            Case QSceltaJn.UnaFamR
                jn = 3
            Case QSceltaJn.DueFam
                jn = 4
            Case QSceltaJn.DueFamR
                jn = 6
            Case QSceltaJn.TreFam
                jn = 9
            Case QSceltaJn.TreFamR
                jn = 12
            Case QSceltaJn.PiuDiTreFam
                jn = 15
            Case QSceltaJn.RocciaFrant
                jn = 20
        End Select
        Return jn
    End Function
    ''' <summary>
    ''' Roughness factor from 4 down to 0.5. A 0 from NonScelto makes the whole Q product 0.
    ''' </summary>
    Public Function QCalcolaJr() As Double
        Dim jr As Double
        Select Case q_jr_scelto
            Case QSceltaJr.Discont
                jr = 4
            Case QSceltaJr.ScabriOnd
                jr = 3
            Case QSceltaJr.PianiOnd
                jr = 2
            Case QSceltaJr.LevigOnd
                jr = 1.5
            Case QSceltaJr.ScabriPiani
                jr = 1.5
            Case QSceltaJr.LisciPiani
                jr = 1
            Case QSceltaJr.LevigatiPiani
                jr = 0.5
            Case QSceltaJr.ZonaConArg
                jr = 1
            Case QSceltaJr.RocciaFratt
                jr = 1
        End Select
        Return jr
    End Function

    ''' <summary>
    ''' Water factor. AcEccezzInPiu gives 1.5, above the dry value of 1, and NonScelto gives 0.
    ''' </summary>
    Public Function QCalcolaJw() As Double
        Dim jw As Double
        Select Case q_jw_scelto
            Case QSceltaJw.SenzaA
                jw = 1
            Case QSceltaJw.AcquaMediaEDilav
                jw = 0.66
            Case QSceltaJw.AcquaNotevole
                jw = 0.5
            Case QSceltaJw.AcquaNotevoleEDilav
                jw = 0.33
            Case QSceltaJw.AcEccezzInPiu
                jw = 1.5
            Case QSceltaJw.AcEccInMeno
                jw = 0.55
        End Select
        Return jw
    End Function

    ''' <summary>
    ''' Returns 10, 5, 2.5 or 1, and 0 for NonScelto. QCalcola divides by this value.
    ''' </summary>
    Public Function QCalcolaSRF() As Double
        Dim srf As Double
        Select Case q_srf_scelto
            Case QSceltaSRF.RocciaScioltConArg
                srf = 10
            Case QSceltaSRF.RocciaSciolt
                srf = 5
            Case QSceltaSRF.BassaCop
                srf = 2.5
            Case QSceltaSRF.RocciaFratt
                srf = 1
        End Select
        Return srf
    End Function

    ''' <summary>
    ''' Thresholds are compared against an Integer. For example, 24 lands in Buona (above 10, not
    ''' above 40), and 0 or any negative value is EccezzionalmenteScadente.
    ''' </summary>
    Public Function QClasse(ByVal q As Integer) As ClasseRilevataQ
        If q <= 0.01 Then
            Return ClasseRilevataQ.EccezzionalmenteScadente
        ElseIf q <= 0.1 Then
            Return ClasseRilevataQ.EstremamenteScadente
        ElseIf q <= 1 Then
            Return ClasseRilevataQ.MoltoScadente
        ElseIf q <= 4 Then
            Return ClasseRilevataQ.Scadente
        ElseIf q <= 10 Then
            Return ClasseRilevataQ.Discreta
        ElseIf q <= 40 Then
            Return ClasseRilevataQ.Buona
        ElseIf q <= 100 Then
            Return ClasseRilevataQ.MoltoBuona
        ElseIf q <= 400 Then
            Return ClasseRilevataQ.EstremamenteBuona
        Else
            Return ClasseRilevataQ.EccezzionalmenteBuona
        End If
    End Function

    ''' <summary>
    ''' Q = (RQD/Jn)·(Jr/Ja)·(Jw/SRF), rounded down. Example: q_rqd 80 with DueFam (4), ScabriOnd
    ''' (3), ParetiNonAlt (1), SenzaA (1) and BassaCop (2.5) gives 20·3·0.4 = 24. Jn, Ja and SRF
    ''' must be chosen first: a zero divisor makes the Double infinite or NaN, and CInt then throws
    ''' OverflowException.
    ''' </summary>
    Public Function QCalcola() As Integer
        Dim ja As Double = QCalcolaJa()
        Dim jn As Double = QCalcolaJn()
        Dim jr As Double = QCalcolaJr()
        Dim jw As Double = QCalcolaJw()
        Dim srf As Double = QCalcolaSRF()

        Return CInt(Math.Floor((q_rqd / jn) * (jr / ja) * (jw / srf)))
    End Function

    '------------------------
    ' GSI
    '------------------------

    Public Enum GSISceltaP1
        ''' <summary>
        ''' GSI reuses the RMR interval scheme. GSICalcolaP1 to P4 and GSICalcolaP6 return the same
        ''' numbers as their RMR counterparts.
        ''' </summary>
        NonScelto = 0
        MaggioreDi250 = 1
        Tra100E250 = 2
        Tra50E100 = 3
        Tra25E50 = 4
        Tra5E25 = 5
        Tra1E5 = 6
        MinoreDi1 = 7
    End Enum
    Public Enum GSISceltaP2
        NonScelto = 0
        Tra90E100 = 1
        Tra75E90 = 2
        Tra50E75 = 3
        Tra25E50 = 4
        MinoreDi25 = 5
    End Enum
    Public Enum GSISceltaP3
        NonScelto = 0
        MaggioreDi2 = 1
        Tra0p6E2 = 2
        Tra0p2E0p6 = 3
        Tra60E200 = 4
        MinoreDi60 = 5
    End Enum
    Public Enum GSISceltaP4
        NonScelto = 0
        MoltoScabre = 1
        PocoScabreD = 2
        PocoScabreS = 3
        Lisce = 4
        RiempS = 5
    End Enum

    ''' <summary>
    ''' GSI choice fields, separate from the rmr_* ones; ResetDatiGSI sets them back to NonScelto.
    ''' </summary>
    Public gsi_p1_scelto As GSISceltaP1
    Public gsi_p2_scelto As GSISceltaP2
    Public gsi_p3_scelto As GSISceltaP3
    Public gsi_p4_scelto As GSISceltaP4
    Public gsi_p6i_scelto As GSISceltaP6tipoInclinazione
    Public gsi_p6o_scelto As GSISceltaP6tipoOpera
    Public gsi_calcolato As Integer
    Public gsi_compilato As Boolean
    Public Enum ClasseRilevataGSI
        MoltoScadente = 1
        Scadente = 2
        Discreta = 3
        Buona = 4
        Ottima = 5
    End Enum

    ''' <summary>
    ''' Upper-case label for each class. Values outside 1 to 5 give INDETERMINATO.
    ''' </summary>
    Public Function TestoClasseGSI(ByVal e As ClasseRilevataGSI) As String
        Select Case e
            Case ClasseRilevataGSI.MoltoScadente
                Return "MOLTO SCADENTE"
            Case ClasseRilevataGSI.Scadente
                Return "SCADENTE"
            Case ClasseRilevataGSI.Discreta
                Return "DISCRETA"
            Case ClasseRilevataGSI.Buona
                Return "BUONA"
            Case ClasseRilevataGSI.Ottima
                Return "OTTIMA"
            Case Else
                Return "INDETERMINATO"
        End Select
    End Function

    ''' <summary>
    ''' Same score table as RMRCalcolaP1, read from gsi_p1_scelto.
    ''' </summary>
    Public Function GSICalcolaP1() As Integer
        Dim r As Integer
        Select Case gsi_p1_scelto
            Case GSISceltaP1.MaggioreDi250
                r = 15
            Case GSISceltaP1.Tra100E250
                r = 12
            Case GSISceltaP1.Tra50E100
                r = 7
            Case GSISceltaP1.Tra25E50
                r = 4
            Case GSISceltaP1.Tra5E25
                r = 2
            Case GSISceltaP1.Tra1E5
                r = 1
            Case GSISceltaP1.MinoreDi1
                r = 0
        End Select
        Return r
    End Function

    ''' <summary>
    ''' Same table as RMRCalcolaP2: 20, 17, 13, 8, 3, or 0 when unchosen.
    ''' </summary>
    Public Function GSICalcolaP2() As Integer
        Dim r As Integer
        Select Case gsi_p2_scelto
            Case GSISceltaP2.Tra90E100
                r = 20
            Case GSISceltaP2.Tra75E90
                r = 17
            Case GSISceltaP2.Tra50E75
                r = 13
            Case GSISceltaP2.Tra25E50
                r = 8
            Case GSISceltaP2.MinoreDi25
                r = 3
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Same table as RMRCalcolaP3, driven by gsi_p3_scelto.
    ''' </summary>
    Public Function GSICalcolaP3() As Integer
        Dim r As Integer
        Select Case gsi_p3_scelto
            Case GSISceltaP3.MaggioreDi2
                r = 20
            Case GSISceltaP3.Tra0p6E2
                r = 15
            Case GSISceltaP3.Tra0p2E0p6
                r = 10
            Case GSISceltaP3.Tra60E200
                r = 8
            Case GSISceltaP3.MinoreDi60
                r = 5
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Same table as RMRCalcolaP4; RiempS and NonScelto both give 0.
    ''' </summary>
    Public Function GSICalcolaP4() As Integer
        Dim r As Integer
        Select Case gsi_p4_scelto
            Case GSISceltaP4.MoltoScabre
                r = 30
            Case GSISceltaP4.PocoScabreD
                r = 25
            Case GSISceltaP4.PocoScabreS
                r = 20
            Case GSISceltaP4.Lisce
                r = 10
            Case GSISceltaP4.RiempS
                r = 0
        End Select
        Return r
    End Function

    ''' <summary>
    ''' The GSI orientation enums repeat the RMR ones value for value; they are declared after the
    ''' fields that use them, which VB allows.
    ''' </summary>
    Public Enum GSISceltaP6tipoOpera
        NonScelto = 0
        Gallerie = 1
        Fondazioni = 2
        Pendii = 3
    End Enum
    Public Enum GSISceltaP6tipoInclinazione
        NonScelto = 0
        MoltoFavorevole = 1
        Favorevole = 2
        Mediocre = 3
        Sfavorevole = 4
        MoltoSfavorevole = 5
    End Enum

    ''' <summary>
    ''' Same inclination × type-of-work matrix as RMRCalcolaP6, ranging from 0 to −60 and giving 0
    ''' when either choice is unset.
    ''' </summary>
    Public Function GSICalcolaP6() As Integer
        Dim r As Integer
        Select Case gsi_p6i_scelto
            Case GSISceltaP6tipoInclinazione.MoltoFavorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        r = 0
                    Case GSISceltaP6tipoOpera.Fondazioni
                        r = 0
                    Case GSISceltaP6tipoOpera.Pendii
                        r = 0
                End Select
            Case GSISceltaP6tipoInclinazione.Favorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        r = -2
                    Case GSISceltaP6tipoOpera.Fondazioni
                        r = -2
                    Case GSISceltaP6tipoOpera.Pendii
                        r = -5
                End Select
            Case GSISceltaP6tipoInclinazione.Mediocre
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        r = -5
                    Case GSISceltaP6tipoOpera.Fondazioni
                        r = -7
                    Case GSISceltaP6tipoOpera.Pendii
                        r = -25
                End Select
            Case GSISceltaP6tipoInclinazione.Sfavorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        r = -10
                    Case GSISceltaP6tipoOpera.Fondazioni
                        r = -15
                    Case GSISceltaP6tipoOpera.Pendii
                        r = -50
                End Select
            Case GSISceltaP6tipoInclinazione.MoltoSfavorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        r = -12
                    Case GSISceltaP6tipoOpera.Fondazioni
                        r = -25
                    Case GSISceltaP6tipoOpera.Pendii
                        r = -60
                End Select
        End Select
        Return r
    End Function

    ''' <summary>
    ''' Same inclusive thresholds as RMRClasse: 20, 40, 60 and 80 are the top values of the first
    ''' four classes.
    ''' </summary>
    Public Function GSIClasse(ByVal gsi As Integer) As ClasseRilevataGSI
        If gsi <= 20 Then
            Return ClasseRilevataGSI.MoltoScadente
        ElseIf gsi <= 40 Then
            Return ClasseRilevataGSI.Scadente
        ElseIf gsi <= 60 Then
            Return ClasseRilevataGSI.Discreta
        ElseIf gsi <= 80 Then
            Return ClasseRilevataGSI.Buona
        Else
            Return ClasseRilevataGSI.Ottima
        End If
    End Function

    ''' <summary>
    ''' No fifth choice is read. A fixed 15 is added where RMR adds P5, and then 5 is subtracted, so
    ''' the result is the sum of P1–P4 and P6 plus 10. All best choices give 15+20+20+30+15+0−5 =
    ''' 95.
    ''' </summary>
    Public Function GSICalcola() As Integer
        Dim p1 As Integer = GSICalcolaP1()
        Dim p2 As Integer = GSICalcolaP2()
        Dim p3 As Integer = GSICalcolaP3()
        Dim p4 As Integer = GSICalcolaP4()
        Dim p6 As Integer = GSICalcolaP6()

        Return p1 + p2 + p3 + p4 + 15 + p6 - 5
    End Function

    '------------------------
    ' DEERE
    '------------------------


    Public deere_rqd As Integer
    ''' <summary>
    ''' ResetDatiDeere zeroes jv, sm, rqd and the result, but leaves the text and the three Boolean
    ''' flags as they were.
    ''' </summary>
    Public deere_rqd_txt As String
    Public deere_calc_rqd As Boolean
    Public deere_jv As Double
    Public deere_calc_jv As Boolean
    Public deere_sm As Double
    Public deere_calc_sm As Boolean
    Public deere_calcolato As Integer
    Public deere_compilato As Boolean

    ''' <summary>
    ''' Linear RQD from the volumetric count, clamped to 0..100 before rounding. jv 10 gives 115−33
    ''' = 82, jv 4 gives 101.8 → 100, and jv 40 gives −17 → 0. CInt rounds halves to the even
    ''' integer.
    ''' </summary>
    Public Function RQDCalcolaDaJv(ByVal jv As Double) As Integer
        Return CInt(Math.Max(Math.Min(115 - 3.3 * jv, 100), 0))
    End Function

    ''' <summary>
    ''' RQD from the mean spacing with a fixed threshold of 0.1: 100·e^(−0.1/Sm)·(0.1/Sm+1). Sm 0.1
    ''' gives 100·e^−1·2 ≈ 73.6 → 74, and Sm 1 gives about 99.5 → 100. Sm must be positive: at 0 the
    ''' product is 0·∞ = NaN and CInt throws.
    ''' </summary>
    Public Function RQDCalcolaDaSm(ByVal Sm As Double) As Integer
        Return CInt(100 * Math.Exp(-0.1 / Sm) * (0.1 / Sm + 1))
    End Function

    ''' <summary>
    ''' RMR takes precedence when both flags are set; with neither flag the result is −1.
    ''' rmr_calcolato 60 gives 0.77·60+12.4 = 58.6 → 59, and q_calcolato 10 gives 13.3·1+46 = 59.3 →
    ''' 59. The Q route needs q_calcolato above 0, since Log10(0) is −∞ and CInt would then throw.
    ''' </summary>
    Public Function RSRCalcola(ByVal rmr As Boolean, ByVal q As Boolean) As Integer
        Dim r As Integer = -1
        If rmr Then
            r = CInt(0.77 * rmr_calcolato + 12.4)
        ElseIf q Then
            r = CInt(13.3 * Math.Log10(q_calcolato) + 46)
        End If
        Return r
    End Function


    '------------------------
    ' WICK
    '------------------------

    Public wick_A1 As Integer
    ''' <summary>
    ''' Each item keeps an integer score and a text; A2, B and C also keep a measured value.
    ''' ResetDatiWick clears only the integer scores and the result.
    ''' </summary>
    Public wick_A1_txt As String
    Public wick_A2 As Integer
    Public wick_A2_valore As Double
    Public wick_A2_txt As String


    Public wick_B As Integer
    Public wick_B_valore As Double
    Public wick_B_txt As String

    Public wick_C As Integer
    Public wick_C_valore As Double
    Public wick_C_txt As String

    Public wick_rel As Integer
    Public wick_rel_txt As String
    Public wick_calcolato As Integer
    Public wick_compilato As Boolean

    '------------------------
    ' ROMA
    '------------------------

    Public roma_F1_valore As Double
    ''' <summary>
    ''' Angles and factors of the roma form. CalcolaF computes F1 to F3 from angles of this kind,
    ''' and CalcolaSMR combines the factors with the RMR scores.
    ''' </summary>
    Public roma_F1_immGiunto As Double
    Public roma_F1_immFronte As Double

    Public roma_F2_valore As Double
    Public roma_F2_inclGiunto As Double

    Public roma_F3_valore As Integer
    Public roma_F3_inclVers As Double
    Public roma_F3_txt As String

    Public roma_F4 As Integer
    Public roma_F4_valore As Integer
    Public roma_F4_txt As String
    Public roma_calcolato As Integer
    Public roma_calcolato_txt As String
    Public roma_compilato As Boolean

    ''' <summary>
    ''' Computes only the factors whose flag is True; the others keep whatever value the caller
    ''' passed ByRef. All angles are in degrees. Besides its ByRef results, it writes the module
    ''' field roma_F3_txt whenever F3 is computed.
    ''' </summary>
    Public Sub CalcolaF(ByVal f1_ok As Boolean, ByVal f2_ok As Boolean, ByVal f3_ok As Boolean, ByVal immGiunto As Double, ByVal immFronte As Double, ByVal inclGiunto As Double, ByVal inclVers As Double, ByRef F1 As Double, ByRef F2 As Double, ByRef F3 As Integer)
        Dim a As Double
        If f1_ok Then
            ' Folds the angular gap into 0..180°. For example, 350 and 10 give 340 mod 360 = 340,
            ' then min(340, 20) = 20.
            Dim b As Double = Math.Abs(immGiunto - immFronte) Mod 360
            b = Math.Min(b, 360 - b)
            ' Beyond 30° the factor sits at its floor of 0.15. Within 30°, a 10° gap gives
            ' (1−sin10°)² = 0.8264² ≈ 0.683 → 0.68, and a 0° gap gives 1.
            If b > 30 Then
                F1 = 0.15
            Else
                b *= Math.PI / 180
                F1 = Math.Round((1 - Math.Sin(b)) ^ 2, 2)
                F1 = Math.Min(F1, 1)
                F1 = Math.Max(F1, 0.15)
            End If
        End If
        If f2_ok Then
            ' F2 is tan² of the joint inclination, rounded to two decimals and kept within
            ' 0.15..1. 30° gives 0.33, 20° gives 0.13 raised to 0.15, and 50° gives 1.42 cut to 1.
            F2 = Math.Round(Math.Min(1, Math.Tan(inclGiunto * Math.PI / 180) ^ 2), 2)
            F2 = Math.Min(F2, 1)
            F2 = Math.Max(F2, 0.15)
        End If
        If f3_ok Then
            ' a is the joint inclination minus the slope inclination. Above 10 scores 0, (0, 10]
            ' scores −5, exactly 0 scores −25, [−10, 0) scores −50, and below −10 scores −60. The
            ' −25 case needs two equal Doubles, for example 40 and 40.
            a = inclGiunto - inclVers
            If a > 10 Then
                F3 = 0
                roma_F3_txt = "Molto favorevole (inclinazione giunti > 10°)"
            ElseIf a <= 10 And a > 0 Then
                F3 = -5
                roma_F3_txt = "Favorevole (inclinazione giunti 10° ~ 0°)"
            ElseIf a = 0 Then
                F3 = -25
                roma_F3_txt = "Discreto (inclinazione giunti  0°)"
            ElseIf a < 0 And a >= -10 Then
                F3 = -50
                roma_F3_txt = "Sfavorevole (inclinazione giunti  0° ~ -10°)"
            ElseIf a < -10 Then
                F3 = -60
                roma_F3_txt = "Molto sfavorevole (inclinazione giunti < -10°)"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the RMR scores P1..P5 from the rmr_* choices to F1·F2·F3 + F4 from the roma_* fields,
    ''' and also stores the rounded total in roma_calcolato. Example: P sum 60, F1 0.7, F2 0.85, F3
    ''' −50 and F4 0 give 60 − 29.75 = 30.25 → 30.
    ''' </summary>
    Public Function CalcolaSMR() As Integer
        Dim smr As Double = RMRCalcolaP1() + RMRCalcolaP2() + RMRCalcolaP3() + RMRCalcolaP4() + RMRCalcolaP5() + roma_F1_valore * roma_F2_valore * roma_F3_valore + roma_F4_valore
        roma_calcolato = CInt(smr)
        Return roma_calcolato
    End Function


    '------------------------
    ' JeK
    '------------------------
    Public jek_1 As Integer
    ''' <summary>
    ''' Eleven integer scores, each with its text. ResetDatiJeK zeroes them all, together with
    ''' cohesion, friction, modulus and the rmrc flag and value.
    ''' </summary>
    Public jek_2 As Integer
    Public jek_3 As Integer
    Public jek_4 As Integer
    Public jek_5 As Integer
    Public jek_6 As Integer
    Public jek_7 As Integer
    Public jek_8 As Integer
    Public jek_9 As Integer
    Public jek_10 As Integer
    Public jek_11 As Integer

    Public jek_1_txt As String
    Public jek_2_txt As String
    Public jek_3_txt As String
    Public jek_4_txt As String
    Public jek_5_txt As String
    Public jek_6_txt As String
    Public jek_7_txt As String
    Public jek_8_txt As String
    Public jek_9_txt As String
    Public jek_10_txt As String
    Public jek_11_txt As String

    Public jek_txt As String

    Public jek_rmrc_ok As Boolean
    Public jek_rmrc As Double
    Public jek_coe As Double
    Public jek_phi As Double
    Public jek_E As Double
    Public jek_calcolato As Double
    Public jek_compilato As Boolean

    ''' <summary>
    ''' The rob form keeps cohesion, friction and class as strings. ResetDatiROB clears the scores,
    ''' texts, coe and phi, but leaves rob_cls unchanged.
    ''' </summary>
    Public rob_calcolato As Double
    Public rob_compilato As Boolean
    Public rob_A1 As Integer
    Public rob_A1s As Integer
    Public rob_A2 As Integer
    Public rob_A3 As Integer
    Public rob_A4 As Integer
    Public rob_A1_txt As String
    Public rob_A2_txt As String
    Public rob_A3_txt As String
    Public rob_A4_txt As String
    Public rob_CoePhi As Boolean
    Public rob_coe As String
    Public rob_phi As String
    Public rob_cls As String

    '------------------------
    ' SENSALE
    '------------------------
    Public sen_calcolato As Double
    ''' <summary>
    ''' ResetDati calls no routine for the sen_* fields, so ResetTutto leaves them as they were.
    ''' </summary>
    Public sen_compilato As Boolean

    Public sen_A1 As Double
    Public sen_A1_Is As Double
    Public sen_A1_R As Double
    Public sen_A1_K_ok As Boolean
    Public sen_A1_K As Integer
    Public sen_A1_Su As Double
    Public sen_A2 As Double
    Public sen_A2_rqd As Double
    Public sen_A3 As Double
    Public sen_A3_s As Double
    Public sen_A4 As Double
    Public sen_A4_1 As Integer
    Public sen_A4_2 As Integer
    Public sen_A4_3 As Integer
    Public sen_A4_4 As Integer
    Public sen_A4_5 As Integer
    Public sen_A4_1_txt As String
    Public sen_A4_2_txt As String
    Public sen_A4_3_txt As String
    Public sen_A4_4_txt As String
    Public sen_A4_5_txt As String

    Public sen_A5 As Double
    Public sen_A6 As Double
    Public sen_A5_txt As String
    Public sen_A6_txt As String

    Public sen_coe As String
    Public sen_phi As String
    Public sen_cls As String

    '------------------------
    ' Giaciture
    '------------------------
    Public g_numgia As Integer
    ''' <summary>
    ''' g_numgia counts the planes in use in g_dip, g_dipdir and g_nome. Each array has DIM001+1 =
    ''' 501 slots, and demo mode fills the first 100.
    ''' </summary>
    Public g_dip(DIM001) As Double
    Public g_dipdir(DIM001) As Double
    Public g_nome(DIM001) As String

    Public g_dip_fronte As Double
    Public g_dipdir_fronte As Double
    Public g_nome_fronte As String
    Public fronte_ok As Boolean

    ''' <summary>
    ''' Number of entries in use in the markI arrays (101 slots each). ResetDatiGiaciture clears
    ''' that many entries and then sets the count back to 1.
    ''' </summary>
    Public g_dip_markI_num As Integer = 1
    Public g_dip_markI_1(100) As Double
    Public g_dipdir_markI_1(100) As Double
    Public g_dip_markI_2(100) As Double
    Public g_dipdir_markI_2(100) As Double
    Public g_attrito_markI(100) As Double
    Public g_dip_mark_1_ As Double
    Public g_dipdir_mark_1_ As Double
    Public g_dip_mark_2_ As Double
    Public g_dipdir_mark_2_ As Double
    Public g_attrito_mark_ As Double

    Public rel_1 As Boolean = True
    Public rel_2 As Boolean = True
    Public rel_3 As Boolean = True
    Public rel_4 As Boolean = True
    Public rel_5 As Boolean = True
    Public rel_6 As Boolean = True
    Public rel_7 As Boolean = True

    ''' <summary>
    ''' Grid of (DIM002+1)² = 82 × 82 values.
    ''' </summary>
    Public s_gden01(DIM002, DIM002) As Double
    ''' <summary>
    ''' ResetRisultati sets this to −1.
    ''' </summary>
    Public s_paster As Integer 'Parametro ster
    Public s_sc As Boolean
    Public s_usapeso As Boolean
    Public s_gden01_max As Double
    Public s_gden01_min As Double
    Public s_nomega01 As Double
    Public s_poli As String
    Public s_giaciture As String
    Public s_densita As String
    Public s_diplinea As Double
    Public s_dipdirlinea As Double
    Public s_aper As Double
    Public t_dip As Double
    Public t_dipdir As Double

    '***********************************
    '  Cuneo 3D Stereico Caratteristiche giacitura
    '***********************************
    Public stc_metodo As Integer
    ''' <summary>
    ''' Inputs and results of the 3D wedge. Angles are in degrees; after FsCuneoCompleto the
    ''' stc_fs_compl_* fields hold the factors of safety of the five load cases.
    ''' </summary>
    Public stc_D As Double
    Public stc_H As Double
    Public stc_fs_sempl As Double
    Public stc_phi As Double
    Public stc_j1_dip As Double
    Public stc_j1_dipdir As Double
    Public stc_j2_dip As Double
    Public stc_j2_dipdir As Double
    Public stc_fs_compl_1 As Double
    Public stc_fs_compl_2 As Double
    Public stc_fs_compl_3 As Double
    Public stc_fs_compl_4 As Double
    Public stc_fs_compl_5 As Double
    ''' <summary>
    ''' Enable flags for the five load cases. Case 5 starts off, and both ResetTutto and
    ''' GeneraDatiEsempio_Cuneo3D restore exactly these values.
    ''' </summary>
    Public stc_fs_compl_1_ok As Boolean = True
    Public stc_fs_compl_1_ok_tipo As String
    Public stc_fs_compl_2_ok As Boolean = True
    Public stc_fs_compl_2_ok_tipo As String
    Public stc_fs_compl_3_ok As Boolean = True
    Public stc_fs_compl_3_ok_tipo As String
    Public stc_fs_compl_4_ok As Boolean = True
    Public stc_fs_compl_4_ok_tipo As String
    Public stc_fs_compl_5_ok As Boolean = False
    ''' <summary>
    ''' Options for case 5 in FsCuneoCompleto. AG and its percentage set CoefficienteAcquaJg, AP and
    ''' its percentage set CoefficienteAcquaJ1J2, and FO decides whether tie-backs and external
    ''' forces are added.
    ''' </summary>
    Public stc_fs_compl_5_ok_AG As Boolean = True
    Public stc_fs_compl_5_ok_AG_prc As Double = 100
    Public stc_fs_compl_5_ok_AP As Boolean = True
    Public stc_fs_compl_5_ok_AP_prc As Double = 100
    Public stc_fs_compl_5_ok_FO As Boolean = True
    Public stc_fs_compl_5_ok_tipo As String

    ''' <summary>
    ''' ssmSU holds each factor computed with SismaKv = +SSm1_kv, and ssmGIU the one computed with
    ''' −SSm1_kv. Both runs also use SismaKh = SSm1_kh.
    ''' </summary>
    Public stc_fs_compl_1_ssmSU As Double
    Public stc_fs_compl_1_ssmGIU As Double
    Public stc_fs_compl_2_ssmSU As Double
    Public stc_fs_compl_2_ssmGIU As Double
    Public stc_fs_compl_3_ssmSU As Double
    Public stc_fs_compl_3_ssmGIU As Double
    Public stc_fs_compl_4_ssmSU As Double
    Public stc_fs_compl_4_ssmGIU As Double
    Public stc_fs_compl_5_ssmSU As Double
    Public stc_fs_compl_5_ssmGIU As Double

    Public stc_volume As Double
    Public stc_peso As Double
    Public stc_int_dip As Double
    Public stc_int_dipdir As Double
    Public stc_j1_phi As Double
    Public stc_j2_phi As Double
    Public stc_j1_coe As Double
    Public stc_j2_coe As Double
    Public stc_gr As Double
    Public stc_gw As Double
    ''' <summary>
    ''' External forces: a count plus parallel arrays of 21 slots each. EliminaFoe keeps the entries
    ''' packed from index 0.
    ''' </summary>
    Public stc_foe_num As Integer
    Public stc_foe_dip(20) As Double
    Public stc_foe_dipdir(20) As Double
    Public stc_foe_int(20) As Double
    Public stc_foe_x(20) As Double
    Public stc_foe_y(20) As Double
    Public stc_foe_dentro(20) As Boolean
    ''' <summary>
    ''' Tie-backs: a count plus eight parallel arrays of 21 slots each. EliminaTir keeps them packed
    ''' from index 0.
    ''' </summary>
    Public stc_tir_num As Integer
    Public stc_tir_dip(20) As Double
    Public stc_tir_dipdir(20) As Double
    Public stc_tir_int(20) As Double
    Public stc_tir_res(20) As Double
    Public stc_tir_aop(20) As Integer
    Public stc_tir_x(20) As Double
    Public stc_tir_y(20) As Double
    Public stc_tir_dentro(20) As Boolean
    Public stc_LancStab As Integer = 0
    Public stc_LancStab_i As Integer = 0
    Public stc_j1_colore As Color = Color.Red
    Public stc_j2_colore As Color = Color.Cyan
    Public stc_jfr_colore As Color = Color.Gray
    Public stc_js_colore As Color = Color.FromArgb(250, 192, 255, 192)
    Public stc_jtr_colore As Color = Color.Orange
    Public stc_jfr_dip As Double
    Public stc_jfr_dipdir As Double
    Public stc_js_dip As Double
    Public stc_js_dipdir As Double
    Public stc_jtr_presente As Integer
    Public stc_jtr_dip As Double
    Public stc_jtr_dipdir As Double
    Public vtjfr As G3dVettore
    Public vtjfr_P As G3dVettore
    Public vtjfr_p_p As G3dVettore
    Public vtj1 As G3dVettore
    Public vtj1_P As G3dVettore
    Public vtj1_p_p As G3dVettore
    Public vtj2 As G3dVettore
    Public vtj2_P As G3dVettore
    Public vtj2_p_p As G3dVettore
    Public vtjs As G3dVettore
    Public vtjs_p As G3dVettore
    Public vtjs_p_p As G3dVettore
    ''' <summary>
    ''' FsCuneoCompleto reads vtjtr_P and vtjtr_p_p when computing the tension-crack area, so both
    ''' must be set before that call.
    ''' </summary>
    Public vtjtr As G3dVettore
    Public vtjtr_P As G3dVettore
    Public vtjtr_p_p As G3dVettore
    Public vt_fronte As G3dVettore
    Public vt_p1prp4pr As G3dVettore
    ''' <summary>
    ''' FsCuneoCompleto reads stc_bcn_bloc(1) to (6) as the block vertices for the face areas and
    ''' for the EquilCuneo solvers; slots 0 and 7 are not read there.
    ''' </summary>
    Public stc_pcn_fend(15) As G3dPunto
    Public stc_bcn_bloc(7) As G3dPunto

    ''' <summary>
    ''' Partial factors for the 3D wedge. Cohesion and tan φ are divided by the first two, and the
    ''' unit weights are multiplied by the next two. ResetTutto sets them all to 1, except fsmin,
    ''' which becomes 1.3.
    ''' </summary>
    Public st3d_coeff_c As Double
    Public st3d_coeff_phi As Double
    Public st3d_coeff_gamma As Double
    Public st3d_coeff_gammaW As Double
    Public st3d_coeff_forza As Double
    Public st3d_coeff_fsmin As Double

    '***********************************
    '  Cuneo 2D Caratteristiche costruzione sezione
    '***********************************
    Public st2d_SI As Boolean
    ''' <summary>
    ''' Planar sliding section, read by calcolaPunti2D and calcolaFS. Angles are in degrees, and
    ''' lengths use the same unit as st2d_H.
    ''' </summary>
    Public st2d_inc_fr As Double
    Public st2d_inc_psup As Double
    Public st2d_inc_psci As Double
    Public st2d_H As Double
    Public st2d_Z As Double
    Public st2d_Zw As Double
    Public st2d_c As Double
    Public st2d_phi As Double
    Public st2d_gamma As Double
    Public st2d_f As Boolean
    Public st2d_f_inc As Double
    Public st2d_f_int As Double
    Public st2d_fs As Double
    Public st2d_fs_ssm_kvSu As Double
    Public st2d_fs_ssm_kvGiu As Double

    ''' <summary>
    ''' Planar-case partial factors, applied in calcolaFS the same way as the 3D ones, plus
    ''' st2d_coeff_forza on the anchor force.
    ''' </summary>
    Public st2d_coeff_c As Double
    Public st2d_coeff_phi As Double
    Public st2d_coeff_gamma As Double
    Public st2d_coeff_gammaW As Double
    Public st2d_coeff_forza As Double
    Public st2d_coeff_fsmin As Double

    '***********************************
    '  Caduta Massi Pezzatura Ammasso
    '***********************************
    Public cm_usato As Boolean

    'sezione
    Public cm_vrs_VertNum As Integer
    ''' <summary>
    ''' Profile vertices of the rockfall section. cm_vrs_PunTer gives, for each point, an index into
    ''' the cm_ter_* arrays.
    ''' </summary>
    Public cm_vrs_VertX(DIM005) As Double
    Public cm_vrs_VertZ(DIM005) As Double
    Public cm_vrs_PunTer(DIM005) As Integer

    'terreni
    Public cm_ter_Num As Integer
    ''' <summary>
    ''' Each terrain type has three coefficients, each with its own standard deviation.
    ''' DefaultCadMasTipiTer sets every deviation to 0.
    ''' </summary>
    Public cm_ter_desc(DIM006) As String
    Public cm_ter_colr(DIM006) As Color
    Public cm_ter_Rt(DIM006) As Double
    Public cm_ter_Rt_Sdev(DIM006) As Double
    Public cm_ter_Rn(DIM006) As Double
    Public cm_ter_Rn_Sdev(DIM006) As Double
    Public cm_ter_De(DIM006) As Double
    Public cm_ter_De_Sdev(DIM006) As Double

    'distacchi
    Public cm_mas_tipo As Integer
    ''' <summary>
    ''' ImportaDaGeoMassi sets cm_mas_tipo to 1 for a segment release area and to 0 otherwise.
    ''' </summary>
    Public cm_mas_X0 As Double
    Public cm_mas_Z0 As Double
    Public cm_mas_X1 As Double
    Public cm_mas_Z1 As Double
    Public cm_mas_di_pv As Double
    Public cm_mas_di_d As Double
    Public cm_mas_di_d_Sdev As Double
    Public cm_mas_di_num As Integer
    Public cm_mas_di_velH As Double
    Public cm_mas_di_velH_Sdev As Double
    Public cm_mas_di_velV As Double
    Public cm_mas_di_velV_Sdev As Double

    'barriere
    Public cm_bar_num As Integer
    ''' <summary>
    ''' Barrier end points and names, up to 31 slots. The type and the coefficients below are shared
    ''' by all barriers.
    ''' </summary>
    Public cm_bar_X0(DIM006) As Double
    Public cm_bar_Z0(DIM006) As Double
    Public cm_bar_X1(DIM006) As Double
    Public cm_bar_Z1(DIM006) As Double
    Public cm_bar_desc(DIM006) As String
    Public cm_bar_tipo As Integer
    Public cm_bar_Rn As Double
    Public cm_bar_Rn_Sdv As Double
    Public cm_bar_Rt As Double
    Public cm_bar_Rt_Sdv As Double
    Public cm_bar_De As Double
    Public cm_bar_De_Sdv As Double

    'opzioni
    Public cm_opz_scarto As Integer
    Public cm_opz_scivse_tem As Double
    Public cm_opz_scivse_dis As Double
    Public cm_opz_scivse_vel As Double
    Public cm_opz_risStop As Integer
    Public cm_opz_risStop_vel As Double
    Public cm_opz_risStop_en As Double

    'colori
    Public cm_col_bar As Color = Color.Fuchsia
    Public cm_col_traMedia As Color = Color.Black
    Public cm_col_traMax As Color = Color.Red
    Public cm_col_traMin As Color = Color.Yellow
    Public cm_col_grafMedia As Color = Color.Black
    Public cm_col_grafMax As Color = Color.Blue
    Public cm_col_grafMin As Color = Color.Green

    'analisi
    Public cm_cin_rm As GeoCadutaMassi2D.DatiAnalisi

    'transitorio
    Public cm_tr_avvio As Boolean
    Public cm_tr_t As Double
    Public cm_tr_dt As Double
    Public cm_tr_tMax As Double
    Public cm_tr_sc As Double = 1
    Public cm_tr_ir As Integer

    Public cm_audio As Boolean

    '*****************************
    '  TIPI DI SISMA TOPOGRAFICO
    '*****************************
    Public Enum Sisma_CatTopo
        ''' <summary>
        ''' ConvertiCT and ConvertiCS translate these categories into the library's own enums.
        ''' </summary>
        categoria_T1
        categoria_T2
        categoria_T3
        categoria_T4
    End Enum
    Public Enum Sisma_CatSott
        cat_sottosuolo_A
        cat_sottosuolo_B
        cat_sottosuolo_C
        cat_sottosuolo_D
        cat_sottosuolo_E
        cat_sottosuolo_S1
        cat_sottosuolo_S2
    End Enum

    ''' <summary>
    ''' FsCuneoCompleto and calcolaFS apply SSm1_kh and SSm1_kv as seismic coefficients.
    ''' DefaultSisma does not reset them.
    ''' </summary>
    Public SSM1_Si As Boolean
    Public SSM1_CatTopo As Sisma_CatTopo
    Public SSM1_CatSott As Sisma_CatSott
    Public SSM1_Fo As Double
    Public SSM1_ag As Double
    Public SSm1_kh As Double
    Public SSm1_kv As Double

    'dati generali
    Public dg_impresa As String
    ''' <summary>
    ''' ResetTutto fills these job fields with default labels and the current date and time.
    ''' </summary>
    Public dg_commit As String
    Public dg_locsito As String
    Public dg_dataril As Date
    Public dg_caratt As String
    Public dg_oper As String
    Public dg_filogo As String
    Public note_class_eseg As String

    'Default
    Public Sub ResetTutto()
        ' Order matters. This writes g_dp.NomeFile, and ResetDatiGiaciture reads g_dp.DemoAttiva,
        ' so g_dp must already exist. The 3D factors and case flags are restored here because
        ' ResetDati does not touch them.
        dg_impresa = "Impresa"
        dg_commit = "Committente"
        dg_locsito = "Località"
        dg_dataril = Date.Now
        dg_caratt = "non definite"
        dg_oper = "Nome operatore"
        dg_filogo = ""
        note_class_eseg = ""
        g_dp.NomeFile = "gr_nuovo.grc"
        ResetDati()
        ResetRisultati()

        st3d_coeff_c = 1.0
        st3d_coeff_phi = 1.0
        st3d_coeff_gamma = 1.0
        st3d_coeff_gammaW = 1.0
        st3d_coeff_forza = 1.0
        st3d_coeff_fsmin = 1.3

        stc_fs_compl_1_ok = True
        stc_fs_compl_2_ok = True
        stc_fs_compl_3_ok = True
        stc_fs_compl_4_ok = True
        stc_fs_compl_5_ok = False

        DefaultCadMas()
        DefaultSt2D()
        DefaultSisma()
    End Sub

    ''' <summary>
    ''' Clears the s_* text results and restores their options. s_paster goes to −1.
    ''' </summary>
    Public Sub ResetRisultati()
        s_paster = -1
        s_sc = True
        s_usapeso = False
        s_poli = ""
        s_giaciture = ""
        s_densita = ""
    End Sub

    ''' <summary>
    ''' Calls the per-form resets in turn. Each one touches only its own group of fields, apart from
    ''' the giaciture reset, which also reads g_dp.
    ''' </summary>
    Public Sub ResetDati()
        ResetDatiRMR()
        ResetDatiRMR89()
        ResetDatiQ()
        ResetDatiGSI()
        ResetDatiDeere()
        ResetDatiWick()
        ResetDatiRoma()
        ResetDatiJeK()
        ResetDatiROB()
        ResetDatiGiaciture()
    End Sub

    ''' <summary>
    ''' Returns every RMR choice to NonScelto, so each RMRCalcolaPn lookup scores 0 until the user
    ''' picks again.
    ''' </summary>
    Public Sub ResetDatiRMR()
        rmr_p1_scelto = RMRSceltaP1.NonScelto
        rmr_p2_scelto = RMRSceltaP2.NonScelto
        rmr_p3_scelto = RMRSceltaP3.NonScelto
        rmr_p4_scelto = RMRSceltaP4.NonScelto
        rmr_p5_scelto = RMRSceltaP5.NonScelto
        rmr_p6i_scelto = RMRSceltaP6tipoInclinazione.NonScelto
        rmr_p6o_scelto = RMRSceltaP6tipoOpera.NonScelto
        rmr_calcolato = 0
        rmr_compilato = False
    End Sub

    '------------------------
    ' RMR 89
    '------------------------
    Public rmr89_p1_calc As Boolean
    ''' <summary>
    ''' Each RMR89 parameter keeps a calc flag, its rounded score and the input that produced it.
    ''' ResetDatiRMR89 clears only the flags and the total, not the stored scores.
    ''' </summary>
    Public rmr89_p1_val As Double
    Public rmr89_p1_sigma As Double

    Public rmr89_p2_calc As Boolean
    Public rmr89_p2_val As Double
    Public rmr89_p2_rqd As Double

    Public rmr89_p3_calc As Boolean
    Public rmr89_p3_val As Double
    Public rmr89_p3_spaz As Double

    Public rmr89_p4_calc As Boolean
    Public rmr89_p4_val As Double
    ''' <summary>
    ''' Five sub-scores with texts; RMR89_CalcolaP4 adds them up as the fourth parameter.
    ''' </summary>
    Public rmr89_p4_v1_val As Integer
    Public rmr89_p4_v1_txt As String
    Public rmr89_p4_v2_val As Integer
    Public rmr89_p4_v2_txt As String
    Public rmr89_p4_v3_val As Integer
    Public rmr89_p4_v3_txt As String
    Public rmr89_p4_v4_val As Integer
    Public rmr89_p4_v4_txt As String
    Public rmr89_p4_v5_val As Integer
    Public rmr89_p4_v5_txt As String

    Public rmr89_p5_calc As Boolean
    Public rmr89_p5_val As Double
    Public rmr89_p6_calc As Boolean
    Public rmr89_p6_val As Double

    Public rmr89_p5_scelto As RMRSceltaP5
    Public rmr89_p6i_scelto As RMRSceltaP6tipoInclinazione
    Public rmr89_p6o_scelto As RMRSceltaP6tipoOpera

    Public rmr89_calcolato As Integer
    Public rmr89_compilato As Boolean
    Public rmr89_coe As Double
    Public rmr89_phi As Double
    Public rmr89_E As Double

    ''' <summary>
    ''' Three partial totals from RMR89_CalcolaRMR_Res: a is P1..P4, b adds P5, and c adds P6.
    ''' </summary>
    Public rmrRMRa As Integer
    Public rmrRMRb As Integer
    Public rmrRMRc As Integer

    Public Sub ResetDatiRMR89()
        rmr89_p1_calc = False
        rmr89_p2_calc = False
        rmr89_p3_calc = False
        rmr89_p4_calc = False
        rmr89_p5_calc = False
        rmr89_p6_calc = False

        rmr89_calcolato = 0
        rmr89_compilato = False
    End Sub

    ''' <summary>
    ''' Sets every choice to NonScelto, whose factor is 0. QCalcola would then divide by zero until
    ''' Jn, Ja and SRF are chosen again.
    ''' </summary>
    Public Sub ResetDatiQ()
        q_ja_scelto = QSceltaJa.NonScelto
        q_jn_scelto = QSceltaJn.NonScelto
        q_jr_scelto = QSceltaJr.NonScelto
        q_jw_scelto = QSceltaJw.NonScelto
        q_srf_scelto = QSceltaSRF.NonScelto
        q_rqd = 0
        q_jv = 0
        q_calcolato = 0
        q_compilato = False

    End Sub

    Public Sub ResetDatiGSI()
        gsi_p1_scelto = GSISceltaP1.NonScelto
        gsi_p2_scelto = GSISceltaP2.NonScelto
        gsi_p3_scelto = GSISceltaP3.NonScelto
        gsi_p4_scelto = GSISceltaP4.NonScelto
        gsi_p6i_scelto = GSISceltaP6tipoInclinazione.NonScelto
        gsi_p6o_scelto = GSISceltaP6tipoOpera.NonScelto
        gsi_calcolato = 0
        gsi_compilato = False
    End Sub

    Public Sub ResetDatiDeere()
        deere_jv = 0
        deere_sm = 0
        deere_rqd = 0
        deere_calcolato = 0
        deere_compilato = False
    End Sub

    Public Sub ResetDatiWick()
        wick_A1 = 0
        wick_A2 = 0
        wick_B = 0
        wick_C = 0
        wick_rel = 0
        wick_calcolato = 0
        wick_compilato = False
    End Sub

    Public Sub ResetDatiRoma()
        roma_calcolato = 0
        roma_calcolato_txt = ""
        roma_compilato = False
        roma_F1_immGiunto = 0
        roma_F1_immFronte = 0
        roma_F1_valore = 0
        roma_F2_inclGiunto = 0
        roma_F2_valore = 0
        roma_F4 = 0
        roma_F4_valore = 0
        roma_F3_inclVers = 0
        roma_F3_valore = 0
    End Sub
    Public Sub ResetDatiJeK()
        jek_1 = 0
        jek_2 = 0
        jek_3 = 0
        jek_4 = 0
        jek_5 = 0
        jek_6 = 0
        jek_7 = 0
        jek_8 = 0
        jek_9 = 0
        jek_10 = 0
        jek_11 = 0
        jek_1_txt = ""
        jek_2_txt = ""
        jek_3_txt = ""
        jek_4_txt = ""
        jek_5_txt = ""
        jek_6_txt = ""
        jek_7_txt = ""
        jek_8_txt = ""
        jek_9_txt = ""
        jek_10_txt = ""
        jek_11_txt = ""
        jek_calcolato = 0
        jek_compilato = False
        jek_coe = 0
        jek_phi = 0
        jek_E = 0
        jek_rmrc_ok = False
        jek_rmrc = 0
    End Sub

    Public Sub ResetDatiROB()
        rob_calcolato = 0
        rob_compilato = False
        rob_A1 = 0
        rob_A1_txt = ""
        rob_A2 = 0
        rob_A2_txt = ""
        rob_A3 = 0
        rob_A3_txt = ""
        rob_A4 = 0
        rob_A4_txt = ""
        rob_A1s = 0
        rob_CoePhi = False
        rob_coe = ""
        rob_phi = ""
    End Sub

    ''' <summary>
    ''' Restores the plane list to zero angles and default names, clears both flags and the markI
    ''' entries, and in demo mode loads 100 sample planes.
    ''' </summary>
    Public Sub ResetDatiGiaciture()
        ' The loop stops at DIM001−1, so the names run from Piano k1 to Piano k500.
        For i As Integer = 0 To DIM001 - 1
            g_dip(i) = 0
            g_dipdir(i) = 0
            g_nome(i) = String.Format("Piano k{0}", i + 1)
        Next
        g_numgia = 0
        giac_compilato = False
        giac_densElab = False

        ' Uses the old count before resetting it to 1, so only the entries that were in use are
        ' cleared.
        For i As Integer = 0 To g_dip_markI_num - 1
            g_dip_markI_1(i) = 0
            g_dipdir_markI_1(i) = 0
            g_dip_markI_2(i) = 0
            g_dipdir_markI_2(i) = 0
            g_attrito_markI(i) = 0
        Next
        g_dip_markI_num = 1

        ' In demo mode the first 100 slots get fixed planes k1 to k100, with dip and dip direction
        ' in degrees, and g_numgia is set to match.
        If g_dp.DemoAttiva Then
            g_numgia = 100
            g_nome(0) = "k1" : g_dip(0) = 45 : g_dipdir(0) = 45
            g_nome(1) = "k2" : g_dip(1) = 10 : g_dipdir(1) = 124
            g_nome(2) = "k3" : g_dip(2) = 86 : g_dipdir(2) = 351
            g_nome(3) = "k4" : g_dip(3) = 36 : g_dipdir(3) = 215
            g_nome(4) = "k5" : g_dip(4) = 85 : g_dipdir(4) = 301
            g_nome(5) = "k6" : g_dip(5) = 10 : g_dipdir(5) = 205
            g_nome(6) = "k7" : g_dip(6) = 20 : g_dipdir(6) = 95
            g_nome(7) = "k8" : g_dip(7) = 87 : g_dipdir(7) = 5
            g_nome(8) = "k9" : g_dip(8) = 80 : g_dipdir(8) = 45
            g_nome(9) = "k10" : g_dip(9) = 74 : g_dipdir(9) = 124
            g_nome(10) = "k11" : g_dip(10) = 52 : g_dipdir(10) = 300
            g_nome(11) = "k12" : g_dip(11) = 68 : g_dipdir(11) = 69
            g_nome(12) = "k13" : g_dip(12) = 45 : g_dipdir(12) = 256
            g_nome(13) = "k14" : g_dip(13) = 30 : g_dipdir(13) = 350
            g_nome(14) = "k15" : g_dip(14) = 47 : g_dipdir(14) = 310
            g_nome(15) = "k16" : g_dip(15) = 73 : g_dipdir(15) = 108
            g_nome(16) = "k17" : g_dip(16) = 3 : g_dipdir(16) = 180
            g_nome(17) = "k18" : g_dip(17) = 84 : g_dipdir(17) = 32
            g_nome(18) = "k19" : g_dip(18) = 84 : g_dipdir(18) = 32
            g_nome(19) = "k20" : g_dip(19) = 89 : g_dipdir(19) = 144
            g_nome(20) = "k21" : g_dip(20) = 75 : g_dipdir(20) = 34
            g_nome(21) = "k22" : g_dip(21) = 82 : g_dipdir(21) = 315
            g_nome(22) = "k23" : g_dip(22) = 82 : g_dipdir(22) = 234
            g_nome(23) = "k24" : g_dip(23) = 84 : g_dipdir(23) = 127
            g_nome(24) = "k25" : g_dip(24) = 82 : g_dipdir(24) = 50
            g_nome(25) = "k26" : g_dip(25) = 89 : g_dipdir(25) = 163
            g_nome(26) = "k27" : g_dip(26) = 89 : g_dipdir(26) = 163
            g_nome(27) = "k28" : g_dip(27) = 88 : g_dipdir(27) = 220
            g_nome(28) = "k29" : g_dip(28) = 2 : g_dipdir(28) = 317
            g_nome(29) = "k30" : g_dip(29) = 82 : g_dipdir(29) = 312

            g_nome(30) = "k31" : g_dip(30) = 85 : g_dipdir(30) = 76
            g_nome(31) = "k32" : g_dip(31) = 5 : g_dipdir(31) = 155
            g_nome(32) = "k33" : g_dip(32) = 89 : g_dipdir(32) = 45
            g_nome(33) = "k34" : g_dip(33) = 88 : g_dipdir(33) = 214
            g_nome(34) = "k35" : g_dip(34) = 81 : g_dipdir(34) = 28
            g_nome(35) = "k36" : g_dip(35) = 82 : g_dipdir(35) = 38
            g_nome(36) = "k37" : g_dip(36) = 88 : g_dipdir(36) = 246
            g_nome(37) = "k38" : g_dip(37) = 83 : g_dipdir(37) = 146
            g_nome(38) = "k39" : g_dip(38) = 84 : g_dipdir(38) = 330
            g_nome(39) = "k40" : g_dip(39) = 89 : g_dipdir(39) = 42
            g_nome(40) = "k41" : g_dip(40) = 89 : g_dipdir(40) = 48
            g_nome(41) = "k42" : g_dip(41) = 8 : g_dipdir(41) = 227
            g_nome(42) = "k43" : g_dip(42) = 82 : g_dipdir(42) = 83
            g_nome(43) = "k44" : g_dip(43) = 86 : g_dipdir(43) = 54
            g_nome(44) = "k45" : g_dip(44) = 86 : g_dipdir(44) = 44
            g_nome(45) = "k46" : g_dip(45) = 82 : g_dipdir(45) = 245
            g_nome(46) = "k47" : g_dip(46) = 18 : g_dipdir(46) = 69
            g_nome(47) = "k48" : g_dip(47) = 84 : g_dipdir(47) = 37
            g_nome(48) = "k49" : g_dip(48) = 21 : g_dipdir(48) = 165
            g_nome(49) = "k50" : g_dip(49) = 85 : g_dipdir(49) = 49
            g_nome(50) = "k51" : g_dip(50) = 17 : g_dipdir(50) = 153
            g_nome(51) = "k52" : g_dip(51) = 85 : g_dipdir(51) = 53
            g_nome(52) = "k53" : g_dip(52) = 86 : g_dipdir(52) = 334
            g_nome(53) = "k54" : g_dip(53) = 9 : g_dipdir(53) = 227
            g_nome(54) = "k55" : g_dip(54) = 78 : g_dipdir(54) = 48
            g_nome(55) = "k56" : g_dip(55) = 20 : g_dipdir(55) = 36
            g_nome(56) = "k57" : g_dip(56) = 45 : g_dipdir(56) = 12
            g_nome(57) = "k58" : g_dip(57) = 88 : g_dipdir(57) = 333
            g_nome(58) = "k59" : g_dip(58) = 17 : g_dipdir(58) = 18
            g_nome(59) = "k60" : g_dip(59) = 87 : g_dipdir(59) = 54
            g_nome(60) = "k61" : g_dip(60) = 88 : g_dipdir(60) = 154
            g_nome(61) = "k62" : g_dip(61) = 79 : g_dipdir(61) = 53
            g_nome(62) = "k63" : g_dip(62) = 76 : g_dipdir(62) = 191
            g_nome(63) = "k64" : g_dip(63) = 82 : g_dipdir(63) = 313
            g_nome(64) = "k65" : g_dip(64) = 84 : g_dipdir(64) = 53
            g_nome(65) = "k66" : g_dip(65) = 88 : g_dipdir(65) = 156
            g_nome(66) = "k67" : g_dip(66) = 87 : g_dipdir(66) = 325
            g_nome(67) = "k68" : g_dip(67) = 6 : g_dipdir(67) = 260
            g_nome(68) = "k69" : g_dip(68) = 88 : g_dipdir(68) = 231
            g_nome(69) = "k70" : g_dip(69) = 65 : g_dipdir(69) = 296
            g_nome(70) = "k71" : g_dip(70) = 77 : g_dipdir(70) = 52
            g_nome(71) = "k72" : g_dip(71) = 79 : g_dipdir(71) = 49
            g_nome(72) = "k73" : g_dip(72) = 86 : g_dipdir(72) = 239
            g_nome(73) = "k74" : g_dip(73) = 88 : g_dipdir(73) = 35
            g_nome(74) = "k75" : g_dip(74) = 9 : g_dipdir(74) = 217
            g_nome(75) = "k76" : g_dip(75) = 87 : g_dipdir(75) = 46
            g_nome(76) = "k77" : g_dip(76) = 88 : g_dipdir(76) = 45
            g_nome(77) = "k78" : g_dip(77) = 80 : g_dipdir(77) = 41
            g_nome(78) = "k79" : g_dip(78) = 82 : g_dipdir(78) = 50
            g_nome(79) = "k80" : g_dip(79) = 71 : g_dipdir(79) = 346
            g_nome(80) = "k81" : g_dip(80) = 50 : g_dipdir(80) = 128
            g_nome(81) = "k82" : g_dip(81) = 83 : g_dipdir(81) = 51
            g_nome(82) = "k83" : g_dip(82) = 89 : g_dipdir(82) = 330
            g_nome(83) = "k84" : g_dip(83) = 65 : g_dipdir(83) = 24
            g_nome(84) = "k85" : g_dip(84) = 87 : g_dipdir(84) = 114
            g_nome(85) = "k86" : g_dip(85) = 85 : g_dipdir(85) = 228
            g_nome(86) = "k87" : g_dip(86) = 17 : g_dipdir(86) = 86
            g_nome(87) = "k88" : g_dip(87) = 24 : g_dipdir(87) = 87
            g_nome(88) = "k89" : g_dip(88) = 31 : g_dipdir(88) = 2
            g_nome(89) = "k90" : g_dip(89) = 83 : g_dipdir(89) = 138
            g_nome(90) = "k91" : g_dip(90) = 89 : g_dipdir(90) = 104
            g_nome(91) = "k92" : g_dip(91) = 81 : g_dipdir(91) = 145
            g_nome(92) = "k93" : g_dip(92) = 84 : g_dipdir(92) = 327
            g_nome(93) = "k94" : g_dip(93) = 60 : g_dipdir(93) = 167
            g_nome(94) = "k95" : g_dip(94) = 77 : g_dipdir(94) = 25
            g_nome(95) = "k96" : g_dip(95) = 71 : g_dipdir(95) = 346
            g_nome(96) = "k97" : g_dip(96) = 78 : g_dipdir(96) = 344
            g_nome(97) = "k98" : g_dip(97) = 10 : g_dipdir(97) = 110
            g_nome(98) = "k99" : g_dip(98) = 28 : g_dipdir(98) = 90
            g_nome(99) = "k100" : g_dip(99) = 29 : g_dipdir(99) = 89
        End If
    End Sub

    '***********
    'RISULTATI *
    '***********
    Public giac_compilato As Boolean
    Public giac_densElab As Boolean

    ''' <summary>
    ''' Removes tie-back ind by shifting every later entry of the eight parallel arrays down one
    ''' slot, then shortening the count. Example: count 3 and ind 0 move entries 1 and 2 to slots 0
    ''' and 1, and the count becomes 2. The count drops whenever it is nonzero, so ind must be an
    ''' existing index between 0 and count−1.
    ''' </summary>
    Public Sub EliminaTir(ByVal ind As Integer)
        If stc_tir_num = 0 Then Exit Sub
        For i As Integer = ind To stc_tir_num - 2
            stc_tir_dip(i) = stc_tir_dip(i + 1)
            stc_tir_dipdir(i) = stc_tir_dipdir(i + 1)
            stc_tir_int(i) = stc_tir_int(i + 1)
            stc_tir_res(i) = stc_tir_res(i + 1)
            stc_tir_aop(i) = stc_tir_aop(i + 1)
            stc_tir_x(i) = stc_tir_x(i + 1)
            stc_tir_y(i) = stc_tir_y(i + 1)
            stc_tir_dentro(i) = stc_tir_dentro(i + 1)
        Next
        stc_tir_num -= 1
    End Sub
    ''' <summary>
    ''' Same compaction as EliminaTir, applied to the six external-force arrays and stc_foe_num.
    ''' </summary>
    Public Sub EliminaFoe(ByVal ind As Integer)
        If stc_foe_num = 0 Then Exit Sub
        For i As Integer = ind To stc_foe_num - 2
            stc_foe_dip(i) = stc_foe_dip(i + 1)
            stc_foe_dipdir(i) = stc_foe_dipdir(i + 1)
            stc_foe_int(i) = stc_foe_int(i + 1)
            stc_foe_x(i) = stc_foe_x(i + 1)
            stc_foe_y(i) = stc_foe_y(i + 1)
            stc_foe_dentro(i) = stc_foe_dentro(i + 1)
        Next
        stc_foe_num -= 1
    End Sub

    ''' <summary>
    ''' Piecewise-linear score from the strength sigmaC, capped at 15 from 240 upward (0.025·240+9 =
    ''' 15). Example: 100 falls in the &lt;140 branch and gives 0.06486·100+2.919 ≈ 9.41. Passing
    ''' Xgrafico True samples the curve for a chart without overwriting the stored score, flag and
    ''' input.
    ''' </summary>
    Public Function RMR89_CalcolaP1(ByVal sigmaC As Double, Optional ByVal Xgrafico As Boolean = False) As Double
        Dim r As Double = 0
        Select Case sigmaC
            Case Is < 44.5
                r = 0.0898876404494382 * sigmaC + 1
            Case Is < 93.75
                r = 0.08121827411167512 * sigmaC + 1.368
            Case Is < 140
                r = 0.06486486486486487 * sigmaC + 2.919
            Case Is < 180
                r = 0.0375 * sigmaC + 6.75
            Case Is < 240
                r = 0.025 * sigmaC + 9
            Case Else
                r = 15
        End Select

        If Not Xgrafico Then
            rmr89_p1_calc = True
            rmr89_p1_val = Math.Round(r, 1)
            rmr89_p1_sigma = sigmaC
        End If

        Return r
    End Function
    ''' <summary>
    ''' Piecewise-linear in RQD with no clamp. 80 gives 0.21368·80−1.367 ≈ 15.73, stored as 15.7,
    ''' and 100 gives about 20.0. Only the stored value is rounded; the returned value is not.
    ''' </summary>
    Public Function RMR89_CalcolaP2(ByVal RQD As Double, Optional ByVal Xgrafico As Boolean = False) As Double
        Dim r As Double = 0
        Select Case RQD
            Case Is < 26.5
                r = 0.11278195488721804 * RQD + 3
            Case Is < 39
                r = 0.16129032258064516 * RQD + 1.71
            Case Is < 76.6
                r = 0.18617021276595744 * RQD + 0.739
            Case Else
                r = 0.2136752136752137 * RQD - 1.367
        End Select

        If Not Xgrafico Then
            rmr89_p2_calc = True
            rmr89_p2_val = Math.Round(r, 1)
            rmr89_p2_rqd = RQD
        End If

        Return r

    End Function
    ''' <summary>
    ''' Spacing score, 5 at zero spacing and rising to a flat 20 from 2 upward (5·2+10 = 20). A
    ''' spacing of 0.5 falls in the &lt;0.66 branch: 7.752·0.5+5.9 = 9.776, stored as 9.8.
    ''' </summary>
    Public Function RMR89_CalcolaP3(ByVal spaz As Double, Optional ByVal Xgrafico As Boolean = False) As Double
        Dim r As Double = 0
        Select Case spaz
            Case Is < 0.2
                r = 15 * spaz + 5
            Case Is < 0.4
                r = 10 * spaz + 6
            Case Is < 0.66
                r = 7.752 * spaz + 5.9
            Case Is < 0.94
                r = 7.067 * spaz + 7.35
            Case Is < 1.6
                r = 6.07 * spaz + 8.288
            Case Is < 2
                r = 5 * spaz + 10
            Case Else
                r = 20
        End Select

        If Not Xgrafico Then
            rmr89_p3_calc = True
            rmr89_p3_val = Math.Round(r, 1)
            rmr89_p3_spaz = spaz
        End If

        Return r

    End Function
    ''' <summary>
    ''' Sums the five sub-scores, which are set elsewhere, and always marks the fourth parameter as
    ''' calculated.
    ''' </summary>
    Public Function RMR89_CalcolaP4() As Integer
        Dim r As Integer = 0
        r = rmr89_p4_v1_val + rmr89_p4_v2_val + rmr89_p4_v3_val + rmr89_p4_v4_val + rmr89_p4_v5_val
        rmr89_p4_calc = True
        rmr89_p4_val = r
        Return r

    End Function
    ''' <summary>
    ''' Same table as RMRCalcolaP5 but driven by rmr89_p5_scelto; it also records the score and sets
    ''' the flag.
    ''' </summary>
    Public Function RMR89_CalcolaP5() As Integer
        Dim r As Integer = 0
        Select Case rmr89_p5_scelto
            Case RMRSceltaP5.Nessuna
                r = 15
            Case RMRSceltaP5.MinoreDi10
                r = 10
            Case RMRSceltaP5.Tra10E25
                r = 7
            Case RMRSceltaP5.Tra25E125
                r = 4
            Case RMRSceltaP5.MaggioreDi125
                r = 0
        End Select
        rmr89_p5_calc = True
        rmr89_p5_val = r
        Return r
    End Function
    ''' <summary>
    ''' Same orientation matrix as RMRCalcolaP6, read from rmr89_p6i and rmr89_p6o, with the result
    ''' recorded in rmr89_p6_val.
    ''' </summary>
    Public Function RMR89_CalcolaP6() As Integer
        Dim r As Integer = 0
        Select Case rmr89_p6i_scelto
            Case RMRSceltaP6tipoInclinazione.MoltoFavorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = 0
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = 0
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = 0
                End Select
            Case RMRSceltaP6tipoInclinazione.Favorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -2
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -2
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -5
                End Select
            Case RMRSceltaP6tipoInclinazione.Mediocre
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -5
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -7
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -25
                End Select
            Case RMRSceltaP6tipoInclinazione.Sfavorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -10
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -15
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -50
                End Select
            Case RMRSceltaP6tipoInclinazione.MoltoSfavorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        r = -12
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        r = -25
                    Case RMRSceltaP6tipoOpera.Pendii
                        r = -60
                End Select
        End Select
        rmr89_p6_calc = True
        rmr89_p6_val = r
        Return r
    End Function

    ''' <summary>
    ''' Recomputes P5 and P6 from the current choices but takes P1 to P4 from their stored rounded
    ''' values. The Xgrafico=False calls for P1..P4 must therefore come first, or stale values,
    ''' including ones from before a ResetDatiRMR89, would be summed.
    ''' </summary>
    Public Sub RMR89_CalcolaRMR_Res()
        RMR89_CalcolaP5()
        RMR89_CalcolaP6()
        ' CInt of the sum of rounded scores. 9.4+15.7+9.8+20 = 54.9 gives rmrRMRa 55; adding a P5
        ' of 10 gives 64.9, so rmrRMRb is 65.
        rmrRMRa = CInt(rmr89_p1_val + rmr89_p2_val + rmr89_p3_val + rmr89_p4_val)
        rmrRMRb = CInt(rmr89_p1_val + rmr89_p2_val + rmr89_p3_val + rmr89_p4_val + rmr89_p5_val)
        rmrRMRc = CInt(rmr89_p1_val + rmr89_p2_val + rmr89_p3_val + rmr89_p4_val + rmr89_p5_val + rmr89_p6_val)

        ' Cohesion, friction angle and modulus all come from rmrRMRb, the total without the
        ' orientation adjustment. A b of 65 gives 325, 37.5 and 30.
        rmr89_coe = 5 * rmrRMRb
        rmr89_phi = 0.5 * rmrRMRb + 5
        rmr89_E = 2 * rmrRMRb - 100

        rmr89_compilato = True
    End Sub

    ''' <summary>
    ''' Simplified factor sin β / sin(ξ/2) · tan φ / tan ψ, all in degrees, also stored in
    ''' stc_fs_sempl. β 60, ξ 90, φ 30 and ψ 45 give 0.866/0.7071 · 0.5774 ≈ 0.707. A ξ or ψ of 0
    ''' puts a zero in a denominator.
    ''' </summary>
    Public Function FsCuneoSemplificato(ByVal beta As Double, ByVal phi As Double, ByVal xsi As Double, ByVal psi As Double) As Double
        Dim fs As Double = Math.Sin(beta * Math.PI / 180) / Math.Sin(xsi * Math.PI / 180 / 2) * (Math.Tan(phi * Math.PI / 180) / Math.Tan(psi * Math.PI / 180))
        stc_fs_sempl = fs
        Return fs
    End Function

    ''' <summary>
    ''' Force vector of tie-back ind. The shifted cos/sin make u = sin(dipdir) and v = cos(dipdir),
    ''' and w = −sin(dip), so a positive dip points downward; Modulo takes the stored intensity. Dip
    ''' direction 90° with dip 30° gives (1, 0, −0.5).
    ''' </summary>
    Public Function ForzaTirante(ByVal ind As Integer) As G3dVettore
        ForzaTirante.u = Math.Cos(Math.PI / 2 - stc_tir_dipdir(ind) * Math.PI / 180)
        ForzaTirante.v = Math.Sin(Math.PI / 2 - stc_tir_dipdir(ind) * Math.PI / 180)
        ForzaTirante.w = Math.Sin(-stc_tir_dip(ind) * Math.PI / 180)
        ForzaTirante.Modulo = stc_tir_int(ind)
    End Function
    ''' <summary>
    ''' Same construction as ForzaTirante, applied to external force ind and the stc_foe_* arrays.
    ''' </summary>
    Public Function ForzaForze(ByVal ind As Integer) As G3dVettore
        ForzaForze.u = Math.Cos(Math.PI / 2 - stc_foe_dipdir(ind) * Math.PI / 180)
        ForzaForze.v = Math.Sin(Math.PI / 2 - stc_foe_dipdir(ind) * Math.PI / 180)
        ForzaForze.w = Math.Sin(-stc_foe_dip(ind) * Math.PI / 180)
        ForzaForze.Modulo = stc_foe_int(ind)
    End Function
    ''' <summary>
    ''' Orientation term between tie-back ind and plane j1: cos(inc_t)·sin(dip1)·cos(Δdir) −
    ''' sin(inc_t)·cos(dip1). A horizontal tie-back aligned with j1's dip direction reduces it to
    ''' sin(dip1).
    ''' </summary>
    Public Function TiranteMtNa(ByVal ind As Integer) As Double
        Dim dir_n1 As Double = stc_j1_dipdir * Math.PI / 180
        Dim inc_n1 As Double = stc_j1_dip * Math.PI / 180
        Dim dir_t As Double = stc_tir_dipdir(ind) * Math.PI / 180
        Dim inc_t As Double = stc_tir_dip(ind) * Math.PI / 180
        Return Math.Cos(inc_t) * Math.Sin(inc_n1) * Math.Cos(dir_t - dir_n1) - Math.Sin(inc_t) * Math.Cos(inc_n1)
    End Function
    ''' <summary>
    ''' Same term as TiranteMtNa, measured against plane j2.
    ''' </summary>
    Public Function TiranteMtNb(ByVal ind As Integer) As Double
        Dim dir_n2 As Double = stc_j2_dipdir * Math.PI / 180
        Dim inc_n2 As Double = stc_j2_dip * Math.PI / 180
        Dim dir_t As Double = stc_tir_dipdir(ind) * Math.PI / 180
        Dim inc_t As Double = stc_tir_dip(ind) * Math.PI / 180
        Return Math.Cos(inc_t) * Math.Sin(inc_n2) * Math.Cos(dir_t - dir_n2) - Math.Sin(inc_t) * Math.Cos(inc_n2)
    End Function
    ''' <summary>
    ''' Projection of the tie-back on the line with plunge psi5 and trend a5. These two must already
    ''' be in radians, unlike the tie-back angles, which are converted from degrees here.
    ''' </summary>
    Public Function TiranteMt5(ByVal ind As Integer, ByVal psi5 As Double, ByVal a5 As Double) As Double
        Dim dir_t As Double = stc_tir_dipdir(ind) * Math.PI / 180
        Dim inc_t As Double = stc_tir_dip(ind) * Math.PI / 180
        Return Math.Cos(psi5) * Math.Cos(inc_t) * Math.Cos(a5 - dir_t) + Math.Sin(psi5) * Math.Sin(inc_t)
    End Function
    ''' <summary>
    ''' With mna_nb the cosine between the two joint normals, returns (m·mtnb − mtna)/(1 − m²).
    ''' Parallel joints (m = ±1) make the denominator 0.
    ''' </summary>
    Public Function TiranteS(ByVal ind As Integer, ByVal mna_nb As Double) As Double
        Dim mtnb As Double = TiranteMtNb(ind)
        Dim mtna As Double = TiranteMtNa(ind)
        Return (mna_nb * mtnb - mtna) / (1 - mna_nb ^ 2)
    End Function
    ''' <summary>
    ''' Counterpart of TiranteS with the roles of the two plane terms swapped; it has the same zero
    ''' denominator for parallel joints.
    ''' </summary>
    Public Function TiranteZ(ByVal ind As Integer, ByVal mna_nb As Double) As Double
        Dim mtnb As Double = TiranteMtNb(ind)
        Dim mtna As Double = TiranteMtNa(ind)
        Return (mna_nb * mtna - mtnb) / (1 - mna_nb ^ 2)
    End Function
    ''' <summary>
    ''' Sums TiranteS over all stc_tir_num tie-backs, each weighted by intensity/100. With no
    ''' tie-backs it returns 0.
    ''' </summary>
    Public Function Tiranti_SxT_tot(ByVal mna_nb As Double) As Double
        Dim r As Double = 0
        For i As Integer = 0 To stc_tir_num - 1
            r += TiranteS(i, mna_nb) * (stc_tir_int(i) / 100)
        Next
        Return r
    End Function
    ''' <summary>
    ''' Sums TiranteZ weighted by intensity/100 over the counted tie-backs.
    ''' </summary>
    Public Function Tiranti_ZxT_tot(ByVal mna_nb As Double) As Double
        Dim r As Double = 0
        For i As Integer = 0 To stc_tir_num - 1
            r += TiranteZ(i, mna_nb) * (stc_tir_int(i) / 100)
        Next
        Return r
    End Function
    ''' <summary>
    ''' Sums TiranteMt5 weighted by intensity/100; psi5 and a5 are passed through in radians.
    ''' </summary>
    Public Function Tiranti_MT5xT_tot(ByVal psi5 As Double, ByVal a5 As Double) As Double
        Dim r As Double = 0
        For i As Integer = 0 To stc_tir_num - 1
            r += TiranteMt5(i, psi5, a5) * (stc_tir_int(i) / 100)
        Next
        Return r
    End Function

    ''' <summary>
    ''' With hd_direzione = a5 and hd_discesa = 0, the expression reduces to cos(psi5) for any a5;
    ''' psi5 = π/3 gives 0.5.
    ''' </summary>
    Public Function Th_dir(ByVal psi5 As Double, ByVal a5 As Double) As Double
        Dim hd_direzione As Double = a5
        Dim hd_discesa As Double = 0

        Return Math.Cos(psi5) * Math.Cos(hd_discesa) * Math.Cos(a5 - hd_direzione) + Math.Sin(psi5) * Math.Sin(hd_discesa)
    End Function
    ''' <summary>
    ''' Same term as TiranteMtNa, for external force ind against plane j1.
    ''' </summary>
    Public Function ForzeMtNa(ByVal ind As Integer) As Double
        Dim dir_n1 As Double = stc_j1_dipdir * Math.PI / 180
        Dim inc_n1 As Double = stc_j1_dip * Math.PI / 180
        Dim dir_t As Double = stc_foe_dipdir(ind) * Math.PI / 180
        Dim inc_t As Double = stc_foe_dip(ind) * Math.PI / 180
        Return Math.Cos(inc_t) * Math.Sin(inc_n1) * Math.Cos(dir_t - dir_n1) - Math.Sin(inc_t) * Math.Cos(inc_n1)
    End Function
    ''' <summary>
    ''' Same term for external force ind against plane j2.
    ''' </summary>
    Public Function ForzeMtNb(ByVal ind As Integer) As Double
        Dim dir_n2 As Double = stc_j2_dipdir * Math.PI / 180
        Dim inc_n2 As Double = stc_j2_dip * Math.PI / 180
        Dim dir_t As Double = stc_foe_dipdir(ind) * Math.PI / 180
        Dim inc_t As Double = stc_foe_dip(ind) * Math.PI / 180
        Dim F As Double = stc_foe_int(ind)
        F = F / 100000
        Return Math.Cos(inc_t) * Math.Sin(inc_n2) * Math.Cos(dir_t - dir_n2) - Math.Sin(inc_t) * Math.Cos(inc_n2)
    End Function
    ''' <summary>
    ''' Same projection as TiranteMt5, for external force ind.
    ''' </summary>
    Public Function ForzeMt5(ByVal ind As Integer, ByVal psi5 As Double, ByVal a5 As Double) As Double
        Dim dir_t As Double = stc_foe_dipdir(ind) * Math.PI / 180
        Dim inc_t As Double = stc_foe_dip(ind) * Math.PI / 180
        Return Math.Cos(psi5) * Math.Cos(inc_t) * Math.Cos(a5 - dir_t) + Math.Sin(psi5) * Math.Sin(inc_t)
    End Function
    ''' <summary>
    ''' Same formula as TiranteS, built from the force terms.
    ''' </summary>
    Public Function ForzeS(ByVal ind As Integer, ByVal mna_nb As Double) As Double
        Dim mtnb As Double = ForzeMtNb(ind)
        Dim mtna As Double = ForzeMtNa(ind)
        Return (mna_nb * mtnb - mtna) / (1 - mna_nb ^ 2)
    End Function
    ''' <summary>
    ''' Same formula as TiranteZ, built from the force terms.
    ''' </summary>
    Public Function ForzeZ(ByVal ind As Integer, ByVal mna_nb As Double) As Double
        Dim mtnb As Double = ForzeMtNb(ind)
        Dim mtna As Double = ForzeMtNa(ind)
        Return (mna_nb * mtna - mtnb) / (1 - mna_nb ^ 2)
    End Function
    ''' <summary>
    ''' Sums ForzeS weighted by intensity/100 over stc_foe_num forces.
    ''' </summary>
    Public Function Forze_SxT_tot(ByVal mna_nb As Double) As Double
        Dim r As Double = 0
        For i As Integer = 0 To stc_foe_num - 1
            r += ForzeS(i, mna_nb) * (stc_foe_int(i) / 100)
        Next
        Return r
    End Function
    ''' <summary>
    ''' Sums ForzeZ weighted by intensity/100 over the counted forces.
    ''' </summary>
    Public Function Forze_ZxT_tot(ByVal mna_nb As Double) As Double
        Dim r As Double = 0
        For i As Integer = 0 To stc_foe_num - 1
            r += ForzeZ(i, mna_nb) * (stc_foe_int(i) / 100)
        Next
        Return r
    End Function
    ''' <summary>
    ''' Sums ForzeMt5 weighted by intensity/100 over the counted forces.
    ''' </summary>
    Public Function Forze_MT5xT_tot(ByVal psi5 As Double, ByVal a5 As Double) As Double
        Dim r As Double = 0
        For i As Integer = 0 To stc_foe_num - 1
            r += ForzeMt5(i, psi5, a5) * (stc_foe_int(i) / 100)
        Next
        Return r
    End Function
    ''' <summary>
    ''' Loads a fixed example wedge. Orientations are in degrees, and FsCuneoCompleto later
    ''' multiplies the unit weights by 10000 (0.0026 → 26, 0.00098 → 9.8). No forces or tie-backs
    ''' are loaded, and the block vertices are not set here.
    ''' </summary>
    Public Sub GeneraDatiEsempio_Cuneo3D()
        stc_metodo = 0
        stc_phi = 30
        stc_j1_dip = 45
        stc_j1_dipdir = 105
        stc_j2_dip = 70
        stc_j2_dipdir = 235
        stc_jfr_dip = 65
        stc_jfr_dipdir = 185
        stc_js_dip = 12
        stc_js_dipdir = 195
        stc_jtr_presente = 1
        stc_jtr_dip = 70
        stc_jtr_dipdir = 165
        stc_D = 1200
        stc_H = 3300

        stc_fs_sempl = 0

        stc_j1_phi = 20
        stc_j2_phi = 30
        stc_j1_coe = 0.2
        stc_j2_coe = 0.5
        stc_gr = 0.0026
        stc_gw = 0.00098


        stc_fs_compl_1_ok = True
        stc_fs_compl_2_ok = True
        stc_fs_compl_3_ok = True
        stc_fs_compl_4_ok = True
        stc_fs_compl_5_ok = False


        stc_foe_num = 0
        stc_tir_num = 0
    End Sub


    ''' <summary>
    ''' Evaluates the wedge on j1 and j2 bounded by the face jfr, the upper surface js and an
    ''' optional crack jtr under five load cases. It stores the rounded factors, the sliding type of
    ''' each static run, the seismic variants, the intersection line and the weight. Line geometry
    ''' is derived in closed form, and the stored factors come from EquilCuneo solvers fed with
    ''' vertices stc_bcn_bloc(1..6).
    ''' </summary>
    Public Sub FsCuneoCompleto(ByVal AC As Double, ByVal TC As Double)

        'Impongo geometria sezione verticale
        '-----------------------------------
        'AC: angolo di rottura del cuneo sottoposto ad acqua 
        'TC: angolo di rottura del cuneo sottoposto a tiranti


        Dim alfr_dipdir, a1_dipdir, a2_dipdir, s_dipdir, tr_dipdir As Double
        ' Every dip and dip direction is converted to radians once here; all later trigonometry
        ' relies on this.
        alfr_dipdir = stc_jfr_dipdir * Math.PI / 180
        a1_dipdir = stc_j1_dipdir * Math.PI / 180
        a2_dipdir = stc_j2_dipdir * Math.PI / 180
        s_dipdir = stc_js_dipdir * Math.PI / 180
        tr_dipdir = stc_jtr_dipdir * Math.PI / 180

        Dim alfr, j1, j2, js, tr As Double
        alfr = stc_jfr_dip * Math.PI / 180
        j1 = stc_j1_dip * Math.PI / 180
        j2 = stc_j2_dip * Math.PI / 180
        js = stc_js_dip * Math.PI / 180
        tr = stc_jtr_dip * Math.PI / 180

        Dim cj1, cj2 As Double
        ' Cohesions are divided by the partial factor here and multiplied by 100 further down.
        cj1 = stc_j1_coe / st3d_coeff_c
        cj2 = stc_j2_coe / st3d_coeff_c

        Dim fij1, fij2 As Double
        ' Design friction angle atan(tan φ / factor). φ 30° with a factor of 1.25 gives
        ' atan(0.462) ≈ 24.8°; a factor of 1 leaves the angle unchanged.
        fij1 = Math.Atan(Math.Tan(stc_j1_phi * Math.PI / 180) / st3d_coeff_phi)
        fij2 = Math.Atan(Math.Tan(stc_j2_phi * Math.PI / 180) / st3d_coeff_phi)

        Dim gr, gw As Double
        gr = stc_gr * st3d_coeff_gamma
        gw = stc_gw * st3d_coeff_gammaW

        ' Unit weights are scaled by 10000, so the example 0.0026 becomes 26.
        gr = gr * 10000
        gw = gw * 10000

        ' AC and TC arrive in hundredths and are scaled by 1/100 here.
        AC = AC / 100
        TC = TC / 100

        cj1 = cj1 * 100
        cj2 = cj2 * 100


        Dim A1, B1, C1, D1, E1, F1, G1, H1, I1, L1, M1, N1, O1, P1, Q1, R1, S1, T1 As Double

        ' Each pair holds the differences of tan(dip)·cos(dipdir) and tan(dip)·sin(dipdir) between
        ' two planes, and its ratio gives the trend of their intersection line. A1/B1 is j1–jfr,
        ' C1/D1 j2–jfr, E1/F1 j1–js, G1/H1 j2–js, I1/L1 j1–j2, S1/T1 jfr–js, and M1/P1, N1/Q1,
        ' O1/R1 pair j1, j2 and js with jtr.
        A1 = Math.Tan(j1) * Math.Cos(a1_dipdir) - Math.Tan(alfr) * Math.Cos(alfr_dipdir)
        B1 = Math.Tan(alfr) * Math.Sin(alfr_dipdir) - Math.Tan(j1) * Math.Sin(a1_dipdir)
        C1 = Math.Tan(j2) * Math.Cos(a2_dipdir) - Math.Tan(alfr) * Math.Cos(alfr_dipdir)
        D1 = Math.Tan(alfr) * Math.Sin(alfr_dipdir) - Math.Tan(j2) * Math.Sin(a2_dipdir)
        E1 = Math.Tan(j1) * Math.Cos(a1_dipdir) - Math.Tan(js) * Math.Cos(s_dipdir)
        F1 = Math.Tan(js) * Math.Sin(s_dipdir) - Math.Tan(j1) * Math.Sin(a1_dipdir)
        G1 = Math.Tan(j2) * Math.Cos(a2_dipdir) - Math.Tan(js) * Math.Cos(s_dipdir)
        H1 = Math.Tan(js) * Math.Sin(s_dipdir) - Math.Tan(j2) * Math.Sin(a2_dipdir)
        I1 = Math.Tan(j1) * Math.Cos(a1_dipdir) - Math.Tan(j2) * Math.Cos(a2_dipdir)
        L1 = Math.Tan(j2) * Math.Sin(a2_dipdir) - Math.Tan(j1) * Math.Sin(a1_dipdir)
        S1 = Math.Tan(alfr) * Math.Cos(alfr_dipdir) - Math.Tan(js) * Math.Cos(s_dipdir)
        T1 = Math.Tan(js) * Math.Sin(s_dipdir) - Math.Tan(alfr) * Math.Sin(alfr_dipdir)
        M1 = Math.Tan(j1) * Math.Cos(a1_dipdir) - Math.Tan(tr) * Math.Cos(tr_dipdir)
        N1 = Math.Tan(j2) * Math.Cos(a2_dipdir) - Math.Tan(tr) * Math.Cos(tr_dipdir)
        O1 = Math.Tan(js) * Math.Cos(s_dipdir) - Math.Tan(tr) * Math.Cos(tr_dipdir)
        P1 = Math.Tan(tr) * Math.Sin(tr_dipdir) - Math.Tan(j1) * Math.Sin(a1_dipdir)
        Q1 = Math.Tan(tr) * Math.Sin(tr_dipdir) - Math.Tan(j2) * Math.Sin(a2_dipdir)
        R1 = Math.Tan(tr) * Math.Sin(tr_dipdir) - Math.Tan(js) * Math.Sin(s_dipdir)

        'direzioni delle linee di intersezione j1jfr, j2jfr, j1js, j2js, j1j2, jfrjs, j1jtr, j2jtr, jsjtr
        Dim a12t, a13t, a14t, a15t, a10_1, a10_2, a10_3, a10_4, a10_5 As Double
        ' Atan returns only −π/2..π/2, so each trend is ambiguous by π until corrected below. A
        ' zero denominator gives ±π/2 through infinity, and 0/0 gives NaN.
        a12t = Math.Atan(A1 / B1)
        a13t = Math.Atan(C1 / D1)
        a14t = Math.Atan(E1 / F1)
        a15t = Math.Atan(G1 / H1)
        a10_1 = Math.Atan(I1 / L1)
        a10_2 = Math.Atan(S1 / T1)
        a10_3 = Math.Atan(M1 / P1)
        a10_4 = Math.Atan(N1 / Q1)
        a10_5 = Math.Atan(O1 / R1)

        ' a10_5 is NaN when O1 and R1 are both 0, for example when js and jtr share an
        ' orientation. Setting it to 0 keeps the later trigonometry finite.
        If Double.IsNaN(a10_5) Then a10_5 = 0
        ' Adds π whenever the signs of sin and cos of the trend disagree with the numerator and
        ' denominator, which puts the angle in the right quadrant. Example: A1 = B1 = −1 gives
        ' atan(1) = π/4, but sin must be negative, so the trend becomes 5π/4.
        If Not (Math.Sign(Math.Sin(a12t)) = Math.Sign(A1)) Or Not (Math.Sign(Math.Cos(a12t)) = Math.Sign(B1)) Then a12t = a12t + Math.PI
        If Not (Math.Sign(Math.Sin(a13t)) = Math.Sign(C1)) Or Not (Math.Sign(Math.Cos(a13t)) = Math.Sign(D1)) Then a13t = a13t + Math.PI
        If Not (Math.Sign(Math.Sin(a14t)) = Math.Sign(E1)) Or Not (Math.Sign(Math.Cos(a14t)) = Math.Sign(F1)) Then a14t = a14t + Math.PI
        If Not (Math.Sign(Math.Sin(a15t)) = Math.Sign(G1)) Or Not (Math.Sign(Math.Cos(a15t)) = Math.Sign(H1)) Then a15t = a15t + Math.PI
        If Not (Math.Sign(Math.Sin(a10_1)) = Math.Sign(I1)) Or Not (Math.Sign(Math.Cos(a10_1)) = Math.Sign(L1)) Then a10_1 = a10_1 + Math.PI
        If Not (Math.Sign(Math.Sin(a10_2)) = Math.Sign(S1)) Or Not (Math.Sign(Math.Cos(a10_2)) = Math.Sign(T1)) Then a10_2 = a10_2 + Math.PI
        If Not (Math.Sign(Math.Sin(a10_3)) = Math.Sign(M1)) Or Not (Math.Sign(Math.Cos(a10_3)) = Math.Sign(P1)) Then a10_3 = a10_3 + Math.PI
        If Not (Math.Sign(Math.Sin(a10_4)) = Math.Sign(N1)) Or Not (Math.Sign(Math.Cos(a10_4)) = Math.Sign(Q1)) Then a10_4 = a10_4 + Math.PI
        If Not (Math.Sign(Math.Sin(a10_5)) = Math.Sign(O1)) Or Not (Math.Sign(Math.Cos(a10_5)) = Math.Sign(R1)) Then a10_5 = a10_5 + Math.PI

        'immersione delle linee di intersezione
        Dim fi1, fi2, fi3, fi4, fi5, fi6, fi7, fi8, fi9 As Double
        ' Plunge of each intersection line, computed as atan(tan dip · cos(dipdir − trend)) on one
        ' of its two planes. A negative value means the trend points up-dip.
        fi1 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a12t))
        fi2 = Math.Atan(Math.Tan(j2) * Math.Cos(a2_dipdir - a13t))
        fi3 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a14t))
        fi4 = Math.Atan(Math.Tan(j2) * Math.Cos(a2_dipdir - a15t))
        fi5 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a10_1))
        fi6 = Math.Atan(Math.Tan(alfr) * Math.Cos(alfr_dipdir - a10_2))
        fi7 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a10_3))
        fi8 = Math.Atan(Math.Tan(j2) * Math.Cos(a2_dipdir - a10_4))
        fi9 = Math.Atan(Math.Tan(js) * Math.Cos(s_dipdir - a10_5))

        'linee di intersezione rivolte verso il basso
        Dim dlt1, dlt2, dlt3, dlt4, dlt5, dlt6, dlt7, dlt8, dlt9 As Double
        ' Each line is turned to point downward. A plunge above NULLO keeps its trend, one below
        ' −NULLO reverses it by π, and a near-zero plunge is decided by its offset from the
        ' plane's dip direction, reduced by 1° in magnitude and flipped when it lies in (90°,
        ' 270°].
        Select Case fi1
            Case Is > NULLO
            Case Is < -NULLO
                a12t = a12t + Math.PI
            Case Else
                dlt1 = a1_dipdir - a12t
                dlt1 = (Math.Abs(dlt1) - Math.PI / 180) * Math.Sign(dlt1)
                If dlt1 > Math.PI / 2 And dlt1 <= 3 * Math.PI / 2 Then a12t = a12t + Math.PI
        End Select
        Select Case fi2
            Case Is > NULLO
            Case Is < -NULLO
                a13t = a13t + Math.PI
            Case Else
                dlt2 = a2_dipdir - a13t
                dlt2 = (Math.Abs(dlt2) - Math.PI / 180) * Math.Sign(dlt2)
                If dlt2 > Math.PI / 2 And dlt2 <= 3 * Math.PI / 2 Then a13t = a13t + Math.PI
        End Select
        Select Case fi3
            Case Is > NULLO
            Case Is < -NULLO
                a14t = a14t + Math.PI
            Case Else
                dlt3 = a1_dipdir - a14t
                dlt3 = (Math.Abs(dlt3) - Math.PI / 180) * Math.Sign(dlt3)
                If dlt3 > Math.PI / 2 And dlt3 <= 3 * Math.PI / 2 Then a14t = a14t + Math.PI
        End Select
        Select Case fi4
            Case Is > NULLO
            Case Is < -NULLO
                a15t = a15t + Math.PI
            Case Else
                dlt4 = a2_dipdir - a15t
                dlt4 = (Math.Abs(dlt4) - Math.PI / 180) * Math.Sign(dlt4)
                If dlt4 > Math.PI / 2 And dlt4 <= 3 * Math.PI / 2 Then a15t = a15t + Math.PI
        End Select
        Select Case fi5
            Case Is > NULLO
            Case Is < -NULLO
                a10_1 = a10_1 + Math.PI
            Case Else
                dlt5 = a1_dipdir - a10_1
                dlt5 = (Math.Abs(dlt5) - Math.PI / 180) * Math.Sign(dlt5)
                If dlt5 > Math.PI / 2 And dlt5 <= 3 * Math.PI / 2 Then a10_1 = a10_1 + Math.PI
        End Select
        Select Case fi6
            Case Is > NULLO
            Case Is < -NULLO
                a10_2 = a10_2 + Math.PI
            Case Else
                dlt6 = alfr_dipdir - a10_2
                dlt6 = (Math.Abs(dlt6) - Math.PI / 180) * Math.Sign(dlt6)
                If dlt6 > Math.PI / 2 And dlt6 <= 3 * Math.PI / 2 Then a10_2 = a10_2 + Math.PI
        End Select
        Select Case fi7
            Case Is > NULLO
            Case Is < -NULLO
                a10_3 = a10_3 + Math.PI
            Case Else
                dlt7 = a1_dipdir - a10_3
                dlt7 = (Math.Abs(dlt7) - Math.PI / 180) * Math.Sign(dlt7)
                If dlt7 > Math.PI / 2 And dlt7 <= 3 * Math.PI / 2 Then a10_3 = a10_3 + Math.PI
        End Select
        Select Case fi8
            Case Is > NULLO
            Case Is < -NULLO
                a10_4 = a10_4 + Math.PI
            Case Else
                dlt8 = a2_dipdir - a10_4
                dlt8 = (Math.Abs(dlt8) - Math.PI / 180) * Math.Sign(dlt8)
                If dlt8 > Math.PI / 2 And dlt8 <= 3 * Math.PI / 2 Then a10_4 = a10_4 + Math.PI
        End Select
        Select Case fi9
            Case Is > NULLO
            Case Is < -NULLO
                a10_5 = a10_5 + Math.PI
            Case Else
                dlt9 = s_dipdir - a10_5
                dlt9 = (Math.Abs(dlt9) - Math.PI / 180) * Math.Sign(dlt9)
                If dlt9 > Math.PI / 2 And dlt9 <= 3 * Math.PI / 2 Then a10_5 = a10_5 + Math.PI
        End Select

        ' Plunges are recomputed with the corrected trends. Reversing a trend by π flips the sign
        ' of the cosine, so the flipped lines now plunge downward.
        fi1 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a12t))
        fi2 = Math.Atan(Math.Tan(j2) * Math.Cos(a2_dipdir - a13t))
        fi3 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a14t))
        fi4 = Math.Atan(Math.Tan(j2) * Math.Cos(a2_dipdir - a15t))
        fi5 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a10_1))
        fi6 = Math.Atan(Math.Tan(alfr) * Math.Cos(alfr_dipdir - a10_2))
        fi7 = Math.Atan(Math.Tan(j1) * Math.Cos(a1_dipdir - a10_3))
        fi8 = Math.Atan(Math.Tan(j2) * Math.Cos(a2_dipdir - a10_4))
        fi9 = Math.Atan(Math.Tan(js) * Math.Cos(s_dipdir - a10_5))

        'angoli tra le linee di intersezione
        Dim ang1, ang2, ang3, ang4, ang5, ang6, ang7, ang8, ang9, ang10, ang11, ang12, ang13, ang14 As Double
        ' Angle between two lines, taken as acos of the dot product of their unit vectors: cos
        ' fi·cos fi'·cos Δtrend + sin fi·sin fi'. Two horizontal lines with trends 0 and 90° give
        ' acos 0 = 90°.
        ang1 = Math.Acos(Math.Cos(fi1) * Math.Cos(fi3) * Math.Cos(a12t - a14t) + Math.Sin(fi1) * Math.Sin(fi3))
        ang2 = Math.Acos(Math.Cos(fi1) * Math.Cos(fi5) * Math.Cos(a12t - a10_1) + Math.Sin(fi1) * Math.Sin(fi5))
        ang3 = Math.Acos(Math.Cos(fi2) * Math.Cos(fi4) * Math.Cos(a13t - a15t) + Math.Sin(fi2) * Math.Sin(fi4))
        ang4 = Math.Acos(Math.Cos(fi2) * Math.Cos(fi5) * Math.Cos(a13t - a10_1) + Math.Sin(fi2) * Math.Sin(fi5))
        ang5 = Math.Acos(Math.Cos(fi3) * Math.Cos(fi4) * Math.Cos(a14t - a15t) + Math.Sin(fi3) * Math.Sin(fi4))
        ang6 = Math.Acos(Math.Cos(fi3) * Math.Cos(fi5) * Math.Cos(a14t - a10_1) + Math.Sin(fi3) * Math.Sin(fi5))
        ang7 = Math.Acos(Math.Cos(fi3) * Math.Cos(fi7) * Math.Cos(a14t - a10_3) + Math.Sin(fi3) * Math.Sin(fi7))
        ang8 = Math.Acos(Math.Cos(fi4) * Math.Cos(fi5) * Math.Cos(a15t - a10_1) + Math.Sin(fi4) * Math.Sin(fi5))
        ang9 = Math.Acos(Math.Cos(fi4) * Math.Cos(fi8) * Math.Cos(a15t - a10_4) + Math.Sin(fi4) * Math.Sin(fi8))
        ang10 = Math.Acos(Math.Cos(fi4) * Math.Cos(fi9) * Math.Cos(a15t - a10_5) + Math.Sin(fi4) * Math.Sin(fi9))
        ang11 = Math.Acos(Math.Cos(fi5) * Math.Cos(fi7) * Math.Cos(a10_1 - a10_3) + Math.Sin(fi5) * Math.Sin(fi7))
        ang12 = Math.Acos(Math.Cos(fi5) * Math.Cos(fi8) * Math.Cos(a10_1 - a10_4) + Math.Sin(fi5) * Math.Sin(fi8))
        ang13 = Math.Acos(Math.Cos(fi7) * Math.Cos(fi9) * Math.Cos(a10_3 - a10_5) + Math.Sin(fi7) * Math.Sin(fi9))
        ang14 = Math.Acos(Math.Cos(fi8) * Math.Cos(fi9) * Math.Cos(a10_4 - a10_5) + Math.Sin(fi8) * Math.Sin(fi9))

        'aree cuneo
        Dim A1t, A2t, A3t As Double

        'A1t
        A1t = 0.5 * (AC * AC * (Math.Sin(ang1) / Math.Sin(ang2)) - TC * TC * (Math.Sin(ang7) / Math.Sin(ang11))) * Math.Sin(ang6)

        'A2t
        A2t = 0.5 * (AC * AC * ((Math.Sin(ang1) ^ 2 * Math.Sin(ang4)) / (Math.Sin(ang2) ^ 2 * Math.Sin(ang3))) - TC * TC * ((Math.Sin(ang7) ^ 2 * Math.Sin(ang12)) / (Math.Sin(ang11) ^ 2 * Math.Sin(ang9)))) * Math.Sin(ang8)
        ' A NaN area, which a 0/0 sine ratio produces, is treated as 0.
        If Double.IsNaN(A2t) Then A2t = 0

        'A3t
        A3t = 0.5 * TC * TC * ((Math.Sin(ang5) * Math.Sin(ang6)) / (Math.Sin(ang10) * Math.Sin(ang11))) * Math.Sin(ang13)


        ' Face polygons from the block vertices, each closed by repeating its first point:
        ' vertices 1,2,3,6 and 3,4,5,6. The crack face 2,3,4 is a triangle.
        Dim mesh_fip As G3dPunto()
        mesh_fip = New G3dPunto(4) {}
        mesh_fip(0) = stc_bcn_bloc(1)
        mesh_fip(1) = stc_bcn_bloc(2)
        mesh_fip(2) = stc_bcn_bloc(3)
        mesh_fip(3) = stc_bcn_bloc(6)
        mesh_fip(4) = stc_bcn_bloc(1)

        Dim mesh_fim As G3dPunto()
        mesh_fim = New G3dPunto(4) {}
        mesh_fim(0) = stc_bcn_bloc(3)
        mesh_fim(1) = stc_bcn_bloc(4)
        mesh_fim(2) = stc_bcn_bloc(5)
        mesh_fim(3) = stc_bcn_bloc(6)
        mesh_fim(4) = stc_bcn_bloc(3)

        Dim mesh_jtr As G3dPunto()
        mesh_jtr = New G3dPunto(3) {}
        mesh_jtr(0) = stc_bcn_bloc(2)
        mesh_jtr(1) = stc_bcn_bloc(3)
        mesh_jtr(2) = stc_bcn_bloc(4)
        mesh_jtr(3) = stc_bcn_bloc(2)

        Dim norm_fip, norm_fim As G3dVettore
        norm_fip = New G3dVettore()
        Dim v_diff01 As G3dVettore
        ' Normals are cross products of two edges sharing vertex 1 (vertex 5 for the second face).
        ' Versore normalises them before AreaPoli uses them.
        v_diff01 = stc_bcn_bloc(6) - stc_bcn_bloc(1)
        norm_fip = v_diff01.ProdVett(stc_bcn_bloc(3) - stc_bcn_bloc(1))
        norm_fip.Versore()

        norm_fim = New G3dVettore()
        Dim v_diff05 As G3dVettore
        v_diff05 = stc_bcn_bloc(6) - stc_bcn_bloc(5)
        norm_fim = v_diff05.ProdVett(stc_bcn_bloc(3) - stc_bcn_bloc(5))
        norm_fim.Versore()

        Dim per_fip, per_fim, per_jtr As Double
        ' Areas are taken as absolute values and scaled by 1/10000; the crack area is scaled by
        ' 1/100.
        per_fip = Math.Abs(G3d.AreaPoli(mesh_fip, mesh_fip.Length - 1, norm_fip)) / 10000
        per_fim = Math.Abs(G3d.AreaPoli(mesh_fim, mesh_fim.Length - 1, norm_fim)) / 10000

        vtjtr_P.Versore()
        per_jtr = Math.Abs(G3d.AreaPoli(mesh_jtr, mesh_jtr.Length - 1, vtjtr_p_p)) / 100

        ' Without a crack its area is 0, which also makes its water term pw3 = t3·A3t/3 equal to
        ' 0.
        If (stc_jtr_presente = 0) Then
            per_jtr = 0
        End If

        ' The three face areas used from here on are the polygon areas from the block vertices.
        A1t = per_fip
        A2t = per_fim
        A3t = per_jtr

        If ang9 = 0 Then ang9 = 0.001
        Dim lambda As Double
        ' Evaluates sqrt(1 − Σcos² + 2Πcos) over the edge angles ang5, ang6 and ang8, the volume
        ' factor of a tetrahedron with those angles between its edges; three right angles give 1.
        lambda = Math.Sqrt(1 - Math.Cos(ang5) ^ 2 - Math.Cos(ang6) ^ 2 - Math.Cos(ang8) ^ 2 + 2 * Math.Cos(ang5) * Math.Cos(ang6) * Math.Cos(ang8))
        'Volume lastra intorno a p2p4p5
        Dim vc1 As Double

        vc1 = 1.0 / 6.0 * gr * lambda * (AC * AC * AC * ((Math.Sin(ang1) ^ 2 * Math.Sin(ang4)) / (Math.Sin(ang2) ^ 2 * Math.Sin(ang3))) - TC * TC * TC * ((Math.Sin(ang7) ^ 2 * Math.Sin(ang12)) / (Math.Sin(ang11) ^ 2 * Math.Sin(ang9))))
        ' Weight is stc_volume times the scaled rock unit weight, so stc_volume must be set before
        ' the call. stc_peso at the end stores this weight divided by 10.
        vc1 = stc_volume * gr
        'Cuneo sottoposto a spinta dell'acqua
        Dim t3 As Double

        ' Water term t3 from the crack geometry and the water unit weight. pw1, pw2 and pw3 are
        ' one third of t3 times each face area.
        t3 = gw * ((TC * Math.Sin(ang6)) / (2.0 * Math.Sin(ang11))) * (Math.Sin(fi7) + (Math.Sin(ang13) / Math.Sin(ang14)) * Math.Sin(fi8))

        Dim pw3, pw1, pw2 As Double
        pw3 = 1.0 / 3.0 * t3 * A3t
        pw1 = 1.0 / 3.0 * t3 * A1t
        pw2 = 1.0 / 3.0 * t3 * A2t

        Dim mu3, mu1, mu2, mu4, muS, mu6, mu5 As Double
        ' mu3 is the cosine of the angle between the normals of j1 and j2, the value passed to the
        ' tie-back and force sums; mu1 and mu2 are −cos of each dip.
        mu3 = Math.Sin(j1) * Math.Sin(j2) * Math.Cos(a1_dipdir - a2_dipdir) + Math.Cos(j1) * Math.Cos(j2)
        mu1 = -1 * Math.Cos(j1)
        mu2 = -1 * Math.Cos(j2)
        mu4 = Math.Sin(j1) * Math.Sin(tr) * Math.Cos(a1_dipdir - tr_dipdir) + Math.Cos(j1) * Math.Cos(tr)
        muS = Math.Sin(j2) * Math.Sin(tr) * Math.Cos(a2_dipdir - tr_dipdir) + Math.Cos(j2) * Math.Cos(tr)
        mu6 = Math.Sin(fi5)
        mu5 = Math.Cos(fi5) * Math.Sin(tr) * Math.Cos(a10_1 - tr_dipdir) - Math.Sin(fi5) * Math.Cos(tr)

        Dim ja, jb, je, jf As Double
        ' Coefficients of the form (m·a − b)/(1 − m²) with m = mu3. Parallel joints (m = ±1)
        ' divide by zero.
        ja = (mu3 * mu2 - mu1) / (1 - mu3 ^ 2)
        jb = (mu3 * muS - mu4) / (1 - mu3 ^ 2)
        je = (mu3 * mu1 - mu2) / (1 - mu3 ^ 2)
        jf = (mu3 * mu4 - muS) / (1 - mu3 ^ 2)

        ' These four sign conventions are enforced whatever the formulae give: jb and jf end up at
        ' or below 0, ja and je at or above 0.
        If jb > 0 Then
            jb = -1 * jb
        End If

        If jf > 0 Then
            jf = -1 * jf
        End If

        If ja < 0 Then
            ja = -1 * ja
        End If

        If je < 0 Then
            je = -1 * je
        End If

        Dim kx3, kx5, kx1 As Double
        ' Tie-back and force contributions, each summing intensity/100 times its orientation term.
        ' They are evaluated with mu3 and with the j1–j2 line (fi5, a10_1).
        kx3 = Tiranti_SxT_tot(mu3) + Forze_SxT_tot(mu3)
        kx5 = Tiranti_ZxT_tot(mu3) + Forze_ZxT_tot(mu3)
        kx1 = Tiranti_MT5xT_tot(fi5, a10_1) + Forze_MT5xT_tot(fi5, a10_1)

        '*******************
        'FS con acqua e forze
        '*******************
        Dim FS_G1 As Double
        ' Closed-form factor: cohesion on both faces plus normal loads times tan φ, divided by the
        ' driving load along the j1–j2 line. FS_G2 to FS_G4 leave out the forces or the water in
        ' turn, and FS_G5 applies the case-5 percentages.
        FS_G1 = (cj1 * A1t + cj2 * A2t + (ja * vc1 + jb * pw3 + kx3 - pw1) * Math.Tan(fij1) + (je * vc1 + jf * pw3 + kx5 - pw2) * Math.Tan(fij2)) / (mu6 * vc1 + mu5 * pw3 + kx1)

        '*********************
        'FS senza acqua nelle fratture e senza forze
        '*********************
        Dim FS_G2 As Double
        FS_G2 = (cj1 * A1t + cj2 * A2t + (ja * vc1 + jb * pw3) * Math.Tan(fij1) + (je * vc1 + jf * pw3) * Math.Tan(fij2)) / (mu6 * vc1 + mu5 * pw3)

        '*********************
        'FS senza acqua e senza forze
        '*********************
        Dim FS_G3 As Double
        FS_G3 = (cj1 * A1t + cj2 * A2t + ja * vc1 * Math.Tan(fij1) + je * vc1 * Math.Tan(fij2)) / (mu6 * vc1)

        '*********************
        'FS senza acqua nelle fratture e con forze
        '*********************
        Dim FS_G4 As Double
        FS_G4 = (cj1 * A1t + cj2 * A2t + (ja * vc1 + jb * pw3 + kx3) * Math.Tan(fij1) + (je * vc1 + jf * pw3 + kx5) * Math.Tan(fij2)) / (mu6 * vc1 + mu5 * pw3 + kx1)

        '*********************
        'FS personalizzato
        '*********************
        Dim pw1_5, pw2_5, pw3_5, kx3_5, kx5_5 As Double
        pw1_5 = 0
        pw2_5 = 0
        kx3_5 = 0
        kx5_5 = 0
        pw3_5 = 0
        ' Case 5 scales the crack water and the joint water by their own percentages (50 halves
        ' them) and includes kx3 and kx5 only when FO is set.
        If stc_fs_compl_5_ok_AG Then
            pw3_5 = pw3 * (stc_fs_compl_5_ok_AG_prc / 100)
        End If
        If stc_fs_compl_5_ok_AP Then
            pw1_5 = pw1 * (stc_fs_compl_5_ok_AP_prc / 100)
            pw2_5 = pw2 * (stc_fs_compl_5_ok_AP_prc / 100)
        End If
        If stc_fs_compl_5_ok_FO Then
            kx3_5 = kx3
            kx5_5 = kx5
        End If
        Dim FS_G5 As Double
        FS_G5 = (cj1 * A1t + cj2 * A2t + (ja * vc1 + jb * pw3_5 + kx3_5 - pw1_5) * Math.Tan(fij1) + (je * vc1 + jf * pw3_5 + kx5_5 - pw2_5) * Math.Tan(fij2)) / (mu6 * vc1 + mu5 * pw3_5 + kx1)


        Dim sis06 As EquilCuneo
        Dim bloc_invertiB1B2 As Boolean = False
        ' Cross product of the edges from vertex 1 to 5 and from 1 to 2. A negative vertical
        ' component means the vertices wind the other way, so 1↔5 and 2↔4 are swapped for every
        ' solver below.
        Dim vB1B5 As G3dVettore = New G3dVettore(stc_bcn_bloc(1), stc_bcn_bloc(5))
        Dim vB1B2 As G3dVettore = New G3dVettore(stc_bcn_bloc(1), stc_bcn_bloc(2))
        Dim vPost As G3dVettore = vB1B5.ProdVett(vB1B2)
        If (vPost.w < 0) Then
            bloc_invertiB1B2 = True
        End If
        ' Case 1 solver: full water on j1/j2 and on the crack, with tie-backs and external forces.
        sis06 = New EquilCuneo

        If (bloc_invertiB1B2) Then
            sis06.Vertice1 = stc_bcn_bloc(5)
            sis06.Vertice2 = stc_bcn_bloc(4)
            sis06.Vertice4 = stc_bcn_bloc(2)
            sis06.Vertice5 = stc_bcn_bloc(1)
        Else
            sis06.Vertice1 = stc_bcn_bloc(1)
            sis06.Vertice2 = stc_bcn_bloc(2)
            sis06.Vertice4 = stc_bcn_bloc(4)
            sis06.Vertice5 = stc_bcn_bloc(5)
        End If
        sis06.Vertice3 = stc_bcn_bloc(3)
        sis06.Vertice6 = stc_bcn_bloc(6)

        ' Coefficients of 1.0 apply full water pressure. The other cases use 0 or the case-5
        ' fraction.
        sis06.CoefficienteAcquaJ1J2 = 1.0
        sis06.CoefficienteAcquaJg = 1.0

        ' Strengths are reduced with the same partial factors as above; friction is passed back in
        ' degrees.
        sis06.CoeJ1 = stc_j1_coe / st3d_coeff_c
        sis06.CoeJ2 = stc_j2_coe / st3d_coeff_c
        sis06.FiJ1 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j1_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06.FiJ2 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j2_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06.PesoVolAcqua = stc_gw * st3d_coeff_gammaW
        sis06.PesoVolRoccia = stc_gr * st3d_coeff_gamma
        ' Tie-backs and external forces are added as the vectors built by ForzaTirante and
        ' ForzaForze.
        For i As Integer = 0 To stc_tir_num - 1
            sis06.AggiungiTiranteAttivo(ForzaTirante(i))
        Next
        For i As Integer = 0 To stc_foe_num - 1
            sis06.AggiungiForzaEsterna(ForzaForze(i))
        Next


        ' First run, without seismic load. The sliding type is recorded from this static run only.
        sis06.SismaKh = 0.0
        sis06.SismaKv = 0.0

        ' FS_G1 now holds the solver's static result, which is the value stored at the end.
        sis06.Calcola()
        FS_G1 = sis06.RisFattoreSicurezza

        ' Codes: N for Nessuno, C for Caduta, J1, J2 and J1J2 for the sliding cases, S for
        ' Sollevamento. Any other value leaves the previous text in place.
        Select Case (sis06.RisTipoScivolamento)
            Case EquilCuneo.TipoScivolamento.Nessuno
                stc_fs_compl_1_ok_tipo = "N"
            Case EquilCuneo.TipoScivolamento.Caduta
                stc_fs_compl_1_ok_tipo = "C"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1
                stc_fs_compl_1_ok_tipo = "J1"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ2
                stc_fs_compl_1_ok_tipo = "J2"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1J2
                stc_fs_compl_1_ok_tipo = "J1J2"
            Case EquilCuneo.TipoScivolamento.Sollevamento
                stc_fs_compl_1_ok_tipo = "S"
        End Select

        ' The same solver runs again with kh and +kv, then with only kv flipped to −kv; kh stays
        ' set for both runs.
        sis06.SismaKh = SSm1_kh
        sis06.SismaKv = SSm1_kv
        Dim FS_G1_discR_SisSu As Double
        sis06.Calcola()
        FS_G1_discR_SisSu = sis06.RisFattoreSicurezza
        sis06.SismaKv = -1 * SSm1_kv
        Dim FS_G1_discR_SisGiu As Double
        sis06.Calcola()
        FS_G1_discR_SisGiu = sis06.RisFattoreSicurezza


        'calcolo senza acqua

        Dim sis06b As EquilCuneo
        ' Case 2 solver: water only on the crack, with no tie-backs or forces added.
        sis06b = New EquilCuneo
        If (bloc_invertiB1B2) Then
            sis06b.Vertice1 = stc_bcn_bloc(5)
            sis06b.Vertice2 = stc_bcn_bloc(4)
            sis06b.Vertice4 = stc_bcn_bloc(2)
            sis06b.Vertice5 = stc_bcn_bloc(1)
        Else
            sis06b.Vertice1 = stc_bcn_bloc(1)
            sis06b.Vertice2 = stc_bcn_bloc(2)
            sis06b.Vertice4 = stc_bcn_bloc(4)
            sis06b.Vertice5 = stc_bcn_bloc(5)
        End If
        sis06b.Vertice3 = stc_bcn_bloc(3)
        sis06b.Vertice6 = stc_bcn_bloc(6)

        sis06b.CoefficienteAcquaJ1J2 = 0.0
        sis06b.CoefficienteAcquaJg = 1.0
        sis06b.CoeJ1 = stc_j1_coe / st3d_coeff_c
        sis06b.CoeJ2 = stc_j2_coe / st3d_coeff_c
        sis06b.FiJ1 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j1_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06b.FiJ2 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j2_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06b.PesoVolAcqua = stc_gw * st3d_coeff_gammaW
        sis06b.PesoVolRoccia = stc_gr * st3d_coeff_gamma

        sis06b.SismaKh = 0.0
        sis06b.SismaKv = 0.0
        sis06b.Calcola()
        FS_G2 = sis06b.RisFattoreSicurezza

        Select Case (sis06b.RisTipoScivolamento)
            Case EquilCuneo.TipoScivolamento.Nessuno
                stc_fs_compl_2_ok_tipo = "N"
            Case EquilCuneo.TipoScivolamento.Caduta
                stc_fs_compl_2_ok_tipo = "C"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1
                stc_fs_compl_2_ok_tipo = "J1"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ2
                stc_fs_compl_2_ok_tipo = "J2"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1J2
                stc_fs_compl_2_ok_tipo = "J1J2"
            Case EquilCuneo.TipoScivolamento.Sollevamento
                stc_fs_compl_2_ok_tipo = "S"
        End Select
        sis06b.SismaKh = SSm1_kh
        sis06b.SismaKv = SSm1_kv
        Dim FS_G2_discR_SisSu As Double
        sis06b.Calcola()
        FS_G2_discR_SisSu = sis06b.RisFattoreSicurezza
        sis06b.SismaKv = -1 * SSm1_kv
        Dim FS_G2_discR_SisGiu As Double
        sis06b.Calcola()
        FS_G2_discR_SisGiu = sis06b.RisFattoreSicurezza

        '-----------------------------
        Dim sis06c As EquilCuneo
        ' Case 3 solver: no water anywhere and no forces.
        sis06c = New EquilCuneo
        If (bloc_invertiB1B2) Then
            sis06c.Vertice1 = stc_bcn_bloc(5)
            sis06c.Vertice2 = stc_bcn_bloc(4)
            sis06c.Vertice4 = stc_bcn_bloc(2)
            sis06c.Vertice5 = stc_bcn_bloc(1)
        Else
            sis06c.Vertice1 = stc_bcn_bloc(1)
            sis06c.Vertice2 = stc_bcn_bloc(2)
            sis06c.Vertice4 = stc_bcn_bloc(4)
            sis06c.Vertice5 = stc_bcn_bloc(5)
        End If
        sis06c.Vertice3 = stc_bcn_bloc(3)
        sis06c.Vertice6 = stc_bcn_bloc(6)

        sis06c.CoefficienteAcquaJ1J2 = 0.0
        sis06c.CoefficienteAcquaJg = 0.0
        sis06c.CoeJ1 = stc_j1_coe / st3d_coeff_c
        sis06c.CoeJ2 = stc_j2_coe / st3d_coeff_c
        sis06c.FiJ1 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j1_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06c.FiJ2 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j2_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06c.PesoVolAcqua = stc_gw * st3d_coeff_gammaW
        sis06c.PesoVolRoccia = stc_gr * st3d_coeff_gamma

        sis06c.SismaKh = 0.0
        sis06c.SismaKv = 0.0
        sis06c.Calcola()
        FS_G3 = sis06c.RisFattoreSicurezza

        Select Case (sis06c.RisTipoScivolamento)
            Case EquilCuneo.TipoScivolamento.Nessuno
                stc_fs_compl_3_ok_tipo = "N"
            Case EquilCuneo.TipoScivolamento.Caduta
                stc_fs_compl_3_ok_tipo = "C"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1
                stc_fs_compl_3_ok_tipo = "J1"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ2
                stc_fs_compl_3_ok_tipo = "J2"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1J2
                stc_fs_compl_3_ok_tipo = "J1J2"
            Case EquilCuneo.TipoScivolamento.Sollevamento
                stc_fs_compl_3_ok_tipo = "S"
        End Select

        sis06c.SismaKh = SSm1_kh
        sis06c.SismaKv = SSm1_kv
        Dim FS_G3_discR_SisSu As Double
        sis06c.Calcola()
        FS_G3_discR_SisSu = sis06c.RisFattoreSicurezza
        sis06c.SismaKv = -1 * SSm1_kv
        Dim FS_G3_discR_SisGiu As Double
        sis06c.Calcola()
        FS_G3_discR_SisGiu = sis06c.RisFattoreSicurezza
        '-----------------------------------------------
        Dim sis06e As EquilCuneo
        ' Case 4 solver: crack water only, with tie-backs and external forces.
        sis06e = New EquilCuneo
        If (bloc_invertiB1B2) Then
            sis06e.Vertice1 = stc_bcn_bloc(5)
            sis06e.Vertice2 = stc_bcn_bloc(4)
            sis06e.Vertice4 = stc_bcn_bloc(2)
            sis06e.Vertice5 = stc_bcn_bloc(1)
        Else
            sis06e.Vertice1 = stc_bcn_bloc(1)
            sis06e.Vertice2 = stc_bcn_bloc(2)
            sis06e.Vertice4 = stc_bcn_bloc(4)
            sis06e.Vertice5 = stc_bcn_bloc(5)
        End If
        sis06e.Vertice3 = stc_bcn_bloc(3)
        sis06e.Vertice6 = stc_bcn_bloc(6)

        sis06e.CoefficienteAcquaJ1J2 = 0.0
        sis06e.CoefficienteAcquaJg = 1.0
        sis06e.CoeJ1 = stc_j1_coe / st3d_coeff_c
        sis06e.CoeJ2 = stc_j2_coe / st3d_coeff_c
        sis06e.FiJ1 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j1_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06e.FiJ2 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j2_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06e.PesoVolAcqua = stc_gw * st3d_coeff_gammaW
        sis06e.PesoVolRoccia = stc_gr * st3d_coeff_gamma
        For i As Integer = 0 To stc_tir_num - 1
            sis06e.AggiungiTiranteAttivo(ForzaTirante(i))
        Next
        For i As Integer = 0 To stc_foe_num - 1
            sis06e.AggiungiForzaEsterna(ForzaForze(i))
        Next

        sis06e.SismaKh = 0.0
        sis06e.SismaKv = 0.0
        sis06e.Calcola()
        FS_G4 = sis06e.RisFattoreSicurezza

        Select Case (sis06e.RisTipoScivolamento)
            Case EquilCuneo.TipoScivolamento.Nessuno
                stc_fs_compl_4_ok_tipo = "N"
            Case EquilCuneo.TipoScivolamento.Caduta
                stc_fs_compl_4_ok_tipo = "C"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1
                stc_fs_compl_4_ok_tipo = "J1"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ2
                stc_fs_compl_4_ok_tipo = "J2"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1J2
                stc_fs_compl_4_ok_tipo = "J1J2"
            Case EquilCuneo.TipoScivolamento.Sollevamento
                stc_fs_compl_4_ok_tipo = "S"
        End Select

        sis06e.SismaKh = SSm1_kh
        sis06e.SismaKv = SSm1_kv
        Dim FS_G4_discR_SisSu As Double
        sis06e.Calcola()
        FS_G4_discR_SisSu = sis06e.RisFattoreSicurezza
        sis06e.SismaKv = -1 * SSm1_kv
        Dim FS_G4_discR_SisGiu As Double
        sis06e.Calcola()
        FS_G4_discR_SisGiu = sis06e.RisFattoreSicurezza
        '-----------------------------------------------
        Dim sis06d As EquilCuneo
        ' Case 5 solver. AP checked at 50 gives CoefficienteAcquaJ1J2 0.5 and unchecked gives 0;
        ' AG works the same way for the crack, and forces enter only with FO.
        sis06d = New EquilCuneo
        If (bloc_invertiB1B2) Then
            sis06d.Vertice1 = stc_bcn_bloc(5)
            sis06d.Vertice2 = stc_bcn_bloc(4)
            sis06d.Vertice4 = stc_bcn_bloc(2)
            sis06d.Vertice5 = stc_bcn_bloc(1)
        Else
            sis06d.Vertice1 = stc_bcn_bloc(1)
            sis06d.Vertice2 = stc_bcn_bloc(2)
            sis06d.Vertice4 = stc_bcn_bloc(4)
            sis06d.Vertice5 = stc_bcn_bloc(5)
        End If
        sis06d.Vertice3 = stc_bcn_bloc(3)
        sis06d.Vertice6 = stc_bcn_bloc(6)

        If (stc_fs_compl_5_ok_AP) Then
            sis06d.CoefficienteAcquaJ1J2 = stc_fs_compl_5_ok_AP_prc / 100
        Else
            sis06d.CoefficienteAcquaJ1J2 = 0.0
        End If
        If (stc_fs_compl_5_ok_AG) Then
            sis06d.CoefficienteAcquaJg = stc_fs_compl_5_ok_AG_prc / 100
        Else
            sis06d.CoefficienteAcquaJg = 0.0
        End If


        sis06d.CoeJ1 = stc_j1_coe / st3d_coeff_c
        sis06d.CoeJ2 = stc_j2_coe / st3d_coeff_c
        sis06d.FiJ1 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j1_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06d.FiJ2 = 180 / Math.PI * Math.Atan(Math.Tan(stc_j2_phi * Math.PI / 180) / st3d_coeff_phi)
        sis06d.PesoVolAcqua = stc_gw * st3d_coeff_gammaW
        sis06d.PesoVolRoccia = stc_gr * st3d_coeff_gamma
        If stc_fs_compl_5_ok_FO Then
            For i As Integer = 0 To stc_tir_num - 1
                sis06d.AggiungiTiranteAttivo(ForzaTirante(i))
            Next
            For i As Integer = 0 To stc_foe_num - 1
                sis06d.AggiungiForzaEsterna(ForzaForze(i))
            Next
        End If
        sis06d.SismaKh = 0.0
        sis06d.SismaKv = 0.0
        sis06d.Calcola()
        FS_G5 = sis06d.RisFattoreSicurezza

        Select Case (sis06d.RisTipoScivolamento)
            Case EquilCuneo.TipoScivolamento.Nessuno
                stc_fs_compl_5_ok_tipo = "N"
            Case EquilCuneo.TipoScivolamento.Caduta
                stc_fs_compl_5_ok_tipo = "C"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1
                stc_fs_compl_5_ok_tipo = "J1"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ2
                stc_fs_compl_5_ok_tipo = "J2"
            Case EquilCuneo.TipoScivolamento.ScivolamentoSuJ1J2
                stc_fs_compl_5_ok_tipo = "J1J2"
            Case EquilCuneo.TipoScivolamento.Sollevamento
                stc_fs_compl_5_ok_tipo = "S"
        End Select
        sis06d.SismaKh = SSm1_kh
        sis06d.SismaKv = SSm1_kv
        Dim FS_G5_discR_SisSu As Double
        sis06d.Calcola()
        FS_G5_discR_SisSu = sis06d.RisFattoreSicurezza
        sis06d.SismaKv = -1 * SSm1_kv
        Dim FS_G5_discR_SisGiu As Double
        sis06d.Calcola()
        FS_G5_discR_SisGiu = sis06d.RisFattoreSicurezza


        ' Plunge and trend of the j1–j2 intersection, converted back to degrees.
        stc_int_dip = fi5 * 180 / Math.PI
        stc_int_dipdir = a10_1 * 180 / Math.PI
        ' Every factor, static and seismic, is rounded to three decimals before it is stored.
        stc_fs_compl_1 = Math.Round(FS_G1, 3)
        stc_fs_compl_2 = Math.Round(FS_G2, 3)
        stc_fs_compl_3 = Math.Round(FS_G3, 3)
        stc_fs_compl_4 = Math.Round(FS_G4, 3)
        stc_fs_compl_5 = Math.Round(FS_G5, 3)

        stc_fs_compl_1_ssmSU = Math.Round(FS_G1_discR_SisSu, 3)
        stc_fs_compl_2_ssmSU = Math.Round(FS_G2_discR_SisSu, 3)
        stc_fs_compl_3_ssmSU = Math.Round(FS_G3_discR_SisSu, 3)
        stc_fs_compl_4_ssmSU = Math.Round(FS_G4_discR_SisSu, 3)
        stc_fs_compl_5_ssmSU = Math.Round(FS_G5_discR_SisSu, 3)

        stc_fs_compl_1_ssmGIU = Math.Round(FS_G1_discR_SisGiu, 3)
        stc_fs_compl_2_ssmGIU = Math.Round(FS_G2_discR_SisGiu, 3)
        stc_fs_compl_3_ssmGIU = Math.Round(FS_G3_discR_SisGiu, 3)
        stc_fs_compl_4_ssmGIU = Math.Round(FS_G4_discR_SisGiu, 3)
        stc_fs_compl_5_ssmGIU = Math.Round(FS_G5_discR_SisGiu, 3)

        ' stc_peso is the weight vc1 divided by 10.
        stc_peso = vc1 / 10

    End Sub
    ''' <summary>
    ''' Sezione della frana planare con il piede del fronte nell'origine: pu0 piede, pu1 ciglio del
    ''' fronte (altezza st2d_H, inclinazione st2d_inc_fr), pl0 e pl1 estremi superiore e inferiore
    ''' del giunto di trazione verticale, profondo st2d_Z, dove il piano superiore (st2d_inc_psup)
    ''' e il piano di scivolamento (st2d_inc_psci) distano st2d_Z; num è il numero di vertici del
    ''' blocco.
    ''' </summary>
    Public Sub calcolaPunti2D(ByRef pu0 As G2dPunto, ByRef pu1 As G2dPunto, ByRef pl0 As G2dPunto, ByRef pl1 As G2dPunto, ByRef num As Integer)
        Dim tfr As Double = Math.Tan(st2d_inc_fr * Math.PI / 180)
        Dim tsup As Double = Math.Tan(st2d_inc_psup * Math.PI / 180)
        Dim tsci As Double = Math.Tan(st2d_inc_psci * Math.PI / 180)
        pu0 = New G2dPunto(0, 0)
        ' The crest lies where the face reaches height st2d_H: H 1000 at 60° gives x = 1000/1.732
        ' ≈ 577.4.
        pu1 = New G2dPunto(st2d_H / tfr, st2d_H)
        ' Ascissa in cui la distanza verticale fra piano superiore e piano di scivolamento vale
        ' st2d_Z; il giunto non può stare davanti al ciglio.
        Dim xg As Double = (st2d_H - pu1.x * tsup - st2d_Z) / (tsci - tsup)
        ' With the defaults (upper plane 0°, sliding plane 45°, Z 200), xg = (1000−0−200)/(1−0) =
        ' 800, which is beyond the crest, so the crack runs from (800, 1000) down to (800, 800).
        ' Equal upper and sliding inclinations make the denominator 0.
        xg = Math.Max(xg, pu1.x)
        pl0 = New G2dPunto(xg, st2d_H + (xg - pu1.x) * tsup)
        pl1 = New G2dPunto(xg, xg * tsci)
        num = 4
    End Sub

    ''' <summary>
    ''' Planar-sliding factor of safety for the block from calcolaPunti2D. It writes the static
    ''' value to st2d_fs and the seismic values to st2d_fs_ssm_kvGiu and st2d_fs_ssm_kvSu, and sets
    ''' st2d_SI.
    ''' </summary>
    Public Sub calcolaFS()
        Dim ALFAR, H1, ALFAS, B, ZW As Double
        Dim C, GS, P, T, W, FS As Double
        '**********************************************************
        Dim per1, per2, per3, per4 As G2dPunto
        Dim num As Integer
        calcolaPunti2D(per1, per2, per3, per4, num)

        ' Vertices in order: foot, crest, top of crack, bottom of crack. With the defaults the
        ' enclosed area is 191,325 square units.
        Dim c_vertici As G2dPoligono = New G2dPoligono
        c_vertici.Aggiungi(per1)
        c_vertici.Aggiungi(per2)
        c_vertici.Aggiungi(per3)
        c_vertici.Aggiungi(per4)

        '**********************************************************
        st2d_SI = True

        '***************
        'PIANO DI FRANA
        '***************
        ALFAR = st2d_inc_fr * Math.PI / 180
        ALFAS = st2d_inc_psci * Math.PI / 180
        ' H1 is the height of the top of the crack above the foot.
        H1 = per3.y - per1.y

        Dim A, V, FIRIS, GW As Double
        '********************
        'Dati sul versante
        '********************

        V = st2d_Z
        ZW = st2d_Zw 'massimo livello di acqua = 200 mm
        ' Design values: cohesion divided by its factor, friction atan(tan φ / factor), and unit
        ' weight multiplied by its factor.
        C = st2d_c / st2d_coeff_c
        FIRIS = Math.Atan(Math.Tan(st2d_phi * Math.PI / 180) / st2d_coeff_phi)
        GS = st2d_gamma * st2d_coeff_gamma
        ' B is the anchor angle measured against the sliding plane; the defaults give 70 − 60 + 45
        ' = 55°.
        B = (st2d_f_inc - st2d_inc_fr + st2d_inc_psci) * Math.PI / 180
        ' The water unit weight is fixed at 0.000981 and scaled by the gammaW factor.
        GW = 0.000981 * st2d_coeff_gammaW
        ' A is the length of the sliding plane below the crack; the defaults give (1000 − 200) /
        ' sin 45° ≈ 1131.4.
        A = (H1 - V) / Math.Sin(ALFAS)
        '**************
        'Forze in gioco
        '**************
        W = 1 / 2 * GW * ZW * A
        T = 1 / 2 * GW * ZW * ZW
        FS = c_vertici.Area * GS
        If st2d_f Then
            P = st2d_f_int * st2d_coeff_forza
        Else
            P = 0
        End If

        ' Resisting load over driving load: (c·A + (weight·cosα − W − T·sinα + P·sinB)·tanφ) /
        ' (weight·sinα + T·cosα − P·cosB). An anchor force raises the normal term and lowers the
        ' driving term.
        st2d_fs = (C * A + (FS * Math.Cos(ALFAS) - W - T * Math.Sin(ALFAS) + P * Math.Sin(B)) * Math.Tan(FIRIS)) / _
                  (FS * Math.Sin(ALFAS) + T * Math.Cos(ALFAS) - P * Math.Cos(B))
        Dim pSmaj As Double
        Dim pSmin As Double
        ' Seismic loads are the block weight times kh (horizontal) and times kv (vertical).
        pSmaj = FS * SSm1_kh
        pSmin = FS * SSm1_kv

        ' kvGiu adds the vertical seismic load to both the normal and the driving terms, while
        ' kvSu subtracts it. The horizontal load always lowers the normal term and raises the
        ' driving term.
        st2d_fs_ssm_kvGiu = (C * A + (FS * Math.Cos(ALFAS) - W - T * Math.Sin(ALFAS) + P * Math.Sin(B) + pSmin * Math.Cos(ALFAS) - pSmaj * Math.Sin(ALFAS)) * Math.Tan(FIRIS)) / _
                  (FS * Math.Sin(ALFAS) + T * Math.Cos(ALFAS) - P * Math.Cos(B) + pSmin * Math.Sin(ALFAS) + pSmaj * Math.Cos(ALFAS))

        st2d_fs_ssm_kvSu = (C * A + (FS * Math.Cos(ALFAS) - W - T * Math.Sin(ALFAS) + P * Math.Sin(B) - pSmin * Math.Cos(ALFAS) - pSmaj * Math.Sin(ALFAS)) * Math.Tan(FIRIS)) / _
                  (FS * Math.Sin(ALFAS) + T * Math.Cos(ALFAS) - P * Math.Cos(B) - pSmin * Math.Sin(ALFAS) + pSmaj * Math.Cos(ALFAS))


    End Sub

    ''' <summary>
    ''' Default section: 60° face, horizontal top, 45° sliding plane, height 1000, and crack depth
    ''' and water depth both 200. With these values calcolaPunti2D places the crack at x = 800.
    ''' </summary>
    Public Sub DefaultSt2D()
        st2d_inc_fr = 60
        st2d_inc_psup = 0
        st2d_inc_psci = 45

        st2d_H = 1000
        st2d_Z = 200
        st2d_Zw = 200

        st2d_c = 0.15
        st2d_phi = 35
        st2d_gamma = 0.0026

        st2d_f = False
        st2d_f_inc = 70
        st2d_f_int = 436

        st2d_fs = 0

        st2d_coeff_c = 1.0
        st2d_coeff_phi = 1.0
        st2d_coeff_gamma = 1.0
        st2d_coeff_gammaW = 1.0
        st2d_coeff_forza = 1.0
        st2d_coeff_fsmin = 1.3

        st2d_SI = False
    End Sub

    ''' <summary>
    ''' Resets the categories and the two parameters, but not SSm1_kh or SSm1_kv, which keep their
    ''' last values.
    ''' </summary>
    Public Sub DefaultSisma()
        SSM1_Si = False
        SSM1_CatTopo = Sisma_CatTopo.categoria_T1
        SSM1_CatSott = Sisma_CatSott.cat_sottosuolo_A
        SSM1_Fo = 2.45
        SSM1_ag = 0.5
    End Sub

    ''' <summary>
    ''' Eight default terrain types at indices 0 to 7, all with zero standard deviation; cm_ter_Num
    ''' is set to match.
    ''' </summary>
    Public Sub DefaultCadMasTipiTer()
        'tipi di terreno
        cm_ter_Num = 8

        cm_ter_desc(0) = "Roccia in posto"
        cm_ter_desc(1) = "Affioramenti di roccia con detrito"
        cm_ter_desc(2) = "Detrito grossolano non vegetato"
        cm_ter_desc(3) = "Detrito medio fine non vegetato"
        cm_ter_desc(4) = "Detrito vegetato ad arbusti"
        cm_ter_desc(5) = "Detrito vegetato a bosco"
        cm_ter_desc(6) = "Terreno nudo o prato"
        cm_ter_desc(7) = "Superfici pavimentate"

        cm_ter_colr(0) = Color.Gainsboro
        cm_ter_colr(1) = Color.DimGray
        cm_ter_colr(2) = Color.Ivory
        cm_ter_colr(3) = Color.Moccasin
        cm_ter_colr(4) = Color.Olive
        cm_ter_colr(5) = Color.DarkOliveGreen
        cm_ter_colr(6) = Color.PaleGreen
        cm_ter_colr(7) = Color.DarkGray

        cm_ter_Rt(0) = 0.87
        cm_ter_Rt(1) = 0.85
        cm_ter_Rt(2) = 0.85
        cm_ter_Rt(3) = 0.83
        cm_ter_Rt(4) = 0.7
        cm_ter_Rt(5) = 0.6
        cm_ter_Rt(6) = 0.55
        cm_ter_Rt(7) = 0.99

        cm_ter_Rt_Sdev(0) = 0
        cm_ter_Rt_Sdev(1) = 0
        cm_ter_Rt_Sdev(2) = 0
        cm_ter_Rt_Sdev(3) = 0
        cm_ter_Rt_Sdev(4) = 0
        cm_ter_Rt_Sdev(5) = 0
        cm_ter_Rt_Sdev(6) = 0
        cm_ter_Rt_Sdev(7) = 0

        cm_ter_Rn(0) = 0.4
        cm_ter_Rn(1) = 0.38
        cm_ter_Rn(2) = 0.35
        cm_ter_Rn(3) = 0.31
        cm_ter_Rn(4) = 0.3
        cm_ter_Rn(5) = 0.28
        cm_ter_Rn(6) = 0.25
        cm_ter_Rn(7) = 0.4

        cm_ter_Rn_Sdev(0) = 0
        cm_ter_Rn_Sdev(1) = 0
        cm_ter_Rn_Sdev(2) = 0
        cm_ter_Rn_Sdev(3) = 0
        cm_ter_Rn_Sdev(4) = 0
        cm_ter_Rn_Sdev(5) = 0
        cm_ter_Rn_Sdev(6) = 0
        cm_ter_Rn_Sdev(7) = 0

        cm_ter_De(0) = 20.0
        cm_ter_De(1) = 20.0
        cm_ter_De(2) = 30.0
        cm_ter_De(3) = 30.0
        cm_ter_De(4) = 34.0
        cm_ter_De(5) = 38.0
        cm_ter_De(6) = 36.0
        cm_ter_De(7) = 15.0

        cm_ter_De_Sdev(0) = 0
        cm_ter_De_Sdev(1) = 0
        cm_ter_De_Sdev(2) = 0
        cm_ter_De_Sdev(3) = 0
        cm_ter_De_Sdev(4) = 0
        cm_ter_De_Sdev(5) = 0
        cm_ter_De_Sdev(6) = 0
        cm_ter_De_Sdev(7) = 0
    End Sub

    ''' <summary>
    ''' Default rockfall section: four profile points from (0, 0) down to (1500, −800), a release
    ''' segment from (50, 250) to (100, 250), ten blocks, and one vertical barrier at x = 1200 from
    ''' −800 to −500.
    ''' </summary>
    Public Sub DefaultCadMas()

        DefaultCadMasTipiTer()

        'geometria
        cm_vrs_VertNum = 4

        cm_vrs_VertX(0) = 0
        cm_vrs_VertZ(0) = 0
        ' The terrain indices of the four points, 0, 3, 7 and 7, all fall within the eight default
        ' types.
        cm_vrs_PunTer(0) = 0
        cm_vrs_VertX(1) = 300
        cm_vrs_VertZ(1) = -600
        cm_vrs_PunTer(1) = 3
        cm_vrs_VertX(2) = 700
        cm_vrs_VertZ(2) = -800
        cm_vrs_PunTer(2) = 7
        cm_vrs_VertX(3) = 1500
        cm_vrs_VertZ(3) = -800
        cm_vrs_PunTer(3) = 7

        cm_mas_tipo = 1
        cm_mas_X0 = 50
        cm_mas_Z0 = 250
        cm_mas_X1 = 100
        cm_mas_Z1 = 250

        cm_mas_di_pv = 0.0025
        cm_mas_di_d = 10.0
        cm_mas_di_d_Sdev = 0.0
        cm_mas_di_num = 10
        cm_mas_di_velH = 0.0
        cm_mas_di_velH_Sdev = 0.0
        cm_mas_di_velV = 0.0
        cm_mas_di_velV_Sdev = 0.0

        cm_bar_num = 1

        cm_bar_X0(0) = 1200
        cm_bar_Z0(0) = -800
        cm_bar_X1(0) = 1200
        cm_bar_Z1(0) = -500
        cm_bar_desc(0) = "barriera 1"

        cm_bar_tipo = 0

        cm_bar_Rn = 0.0
        cm_bar_Rt = 0.0
        cm_bar_De = 0.0
        cm_bar_Rn_Sdv = 0.0
        cm_bar_Rt_Sdv = 0.0
        cm_bar_De_Sdv = 0.0

        cm_opz_scarto = 2
        cm_opz_scivse_tem = 0.00001
        cm_opz_scivse_dis = 0.5
        cm_opz_scivse_vel = 1
        cm_opz_risStop = 2
        cm_opz_risStop_en = 0.001
        cm_opz_risStop_vel = 0.5
    End Sub

    ''' <summary>
    ''' Maps SSM1_CatTopo to the library's topographic category; any value outside T1 to T4 maps to
    ''' non_definita.
    ''' </summary>
    Friend Function ConvertiCT(ByVal ct As Sisma_CatTopo) As NorNTC14gen08.CategoriaTopografica
        Select Case SSM1_CatTopo
            Case Sisma_CatTopo.categoria_T1
                Return NorNTC14gen08.CategoriaTopografica.categoria_T1
            Case Sisma_CatTopo.categoria_T2
                Return NorNTC14gen08.CategoriaTopografica.categoria_T2
            Case Sisma_CatTopo.categoria_T3
                Return NorNTC14gen08.CategoriaTopografica.categoria_T3
            Case Sisma_CatTopo.categoria_T4
                Return NorNTC14gen08.CategoriaTopografica.categoria_T4
        End Select
        Return NorNTC14gen08.CategoriaTopografica.non_definita
    End Function

    ''' <summary>
    ''' Maps SSM1_CatSott to the library's subsoil category; any value outside the seven listed maps
    ''' to non_definita.
    ''' </summary>
    Friend Function ConvertiCS(ByVal cs As Sisma_CatSott) As NorNTC14gen08.CategoriaSottosuolo
        Select Case SSM1_CatSott
            Case Sisma_CatSott.cat_sottosuolo_A
                Return NorNTC14gen08.CategoriaSottosuolo.categoria_A
            Case Sisma_CatSott.cat_sottosuolo_B
                Return NorNTC14gen08.CategoriaSottosuolo.categoria_B
            Case Sisma_CatSott.cat_sottosuolo_C
                Return NorNTC14gen08.CategoriaSottosuolo.categoria_C
            Case Sisma_CatSott.cat_sottosuolo_D
                Return NorNTC14gen08.CategoriaSottosuolo.categoria_D
            Case Sisma_CatSott.cat_sottosuolo_E
                Return NorNTC14gen08.CategoriaSottosuolo.categoria_E
            Case Sisma_CatSott.cat_sottosuolo_S1
                Return NorNTC14gen08.CategoriaSottosuolo.categoria_S1
            Case Sisma_CatSott.cat_sottosuolo_S2
                Return NorNTC14gen08.CategoriaSottosuolo.categoria_S2
        End Select
        Return NorNTC14gen08.CategoriaSottosuolo.non_definita
    End Function


    ''' <summary>
    ''' Only the "fileinp" entry of the command data is read, and only the name calroria_gm.tmp,
    ''' matched case-insensitively, triggers an import. Any other name is ignored.
    ''' </summary>
    Friend Sub FileImportaAvvioProgramma()
        Dim ns As String = String.Empty
        ' When the extraction reports failure, nothing is imported and the defaults from
        ' ResetTutto stay in place.
        If Not MideVan03.FunzioniBanali.EstraiStringaDaTesto(g_dp.DatiCmd, "fileinp", ns, "=") Then
            Return
        End If
        If String.Compare(ns, "calroria_gm.tmp", True) = 0 Then
            ImportaDaGeoMassi(ns)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Loads a 2D rockfall section from an XML file in the program folder. A missing file is
    ''' ignored silently, and a read error is reported in a message box; in both cases the current
    ''' data are left untouched.
    ''' </summary>
    Friend Sub ImportaDaGeoMassi(ByVal nf As String)
        nf = g_dp.DirProgra & IO.Path.DirectorySeparatorChar & nf
        If Not IO.File.Exists(nf) Then
            Return
        End If
        Dim est_ds As MideVan.GeoMassi.EstGeoMassiDatiSezione2D = New MideVan.GeoMassi.EstGeoMassiDatiSezione2D
        Try
            XmlConv.XmlFileApriOggetto(nf, est_ds)
        Catch ex As Exception
            MessageBox.Show("Impossibile leggere il file " & nf & "." & Environment.NewLine & ex.Message, g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        ' Counts are clamped to the array capacity: profile points to DIM005, terrain types and
        ' barriers to 30. Any extra entries in the file are dropped.
        cm_vrs_VertNum = Math.Min(est_ds.Profilo.NumeroPunti, Module1_grc.DIM005)
        For i As Integer = 0 To cm_vrs_VertNum - 1
            cm_vrs_VertX(i) = est_ds.Profilo.Punto(i).VertX
            cm_vrs_VertZ(i) = est_ds.Profilo.Punto(i).VertZ
            cm_vrs_PunTer(i) = est_ds.Profilo.Punto(i).Punter
        Next

        cm_ter_Num = Math.Min(est_ds.TipiDiTerreno.NumeroTipiDiTerreno, 30)
        For i As Integer = 0 To cm_ter_Num - 1
            cm_ter_desc(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).Descrizione
            cm_ter_colr(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).Colore
            cm_ter_Rt(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).Rt
            cm_ter_Rt_Sdev(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).RtSdev
            cm_ter_Rn(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).Rn
            cm_ter_Rn_Sdev(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).RnSdev
            cm_ter_De(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).De
            cm_ter_De_Sdev(i) = est_ds.TipiDiTerreno.TipoDiTerreno(i).DeSdev
        Next

        ' Only a Segmento release area maps to cm_mas_tipo 1; every other area type becomes 0.
        Select Case est_ds.Disgaggio.Tipo
            Case GeoMassi.EstGeoMassiDatiDisgaggio2D.TipoArea.Segmento
                cm_mas_tipo = 1
            Case Else
                cm_mas_tipo = 0
        End Select

        cm_mas_X0 = est_ds.Disgaggio.X0
        cm_mas_Z0 = est_ds.Disgaggio.Z0
        cm_mas_X1 = est_ds.Disgaggio.X1
        cm_mas_Z1 = est_ds.Disgaggio.Z1
        cm_mas_di_pv = est_ds.Disgaggio.Pv
        cm_mas_di_d = est_ds.Disgaggio.D
        cm_mas_di_d_Sdev = est_ds.Disgaggio.DSdev
        cm_mas_di_num = est_ds.Disgaggio.Numero
        cm_mas_di_velH = est_ds.Disgaggio.VelH
        cm_mas_di_velH_Sdev = est_ds.Disgaggio.VelHSdev
        cm_mas_di_velV = est_ds.Disgaggio.VelV
        cm_mas_di_velV_Sdev = est_ds.Disgaggio.VelVSdev

        cm_bar_num = Math.Min(est_ds.Barriere.NumeroBarriere, 30)

        For i As Integer = 0 To cm_bar_num - 1
            cm_bar_X0(i) = est_ds.Barriere.Barriera(i).X0
            cm_bar_Z0(i) = est_ds.Barriere.Barriera(i).Z0
            cm_bar_X1(i) = est_ds.Barriere.Barriera(i).X1
            cm_bar_Z1(i) = est_ds.Barriere.Barriera(i).Z1
            cm_bar_desc(i) = est_ds.Barriere.Barriera(i).Descrizione
        Next

        ' The barrier type and coefficients are not read from the file; they are reset to 0 for
        ' every import.
        cm_bar_tipo = 0

        cm_bar_Rn = 0.0
        cm_bar_Rn_Sdv = 0.0
        cm_bar_Rt = 0.0
        cm_bar_Rt_Sdv = 0.0
        cm_bar_De = 0.0
        cm_bar_De_Sdv = 0.0
    End Sub

End Module
