' Holds the shared state of a tabular fire-resistance check program and starts it. Main builds the
' program-data object g_dp, stops if its start-up check fails, and otherwise runs the Principale
' form. Each element kind (pilA, pilB, murN, murP, trav, sola, piap, nerv) keeps its inputs,
' description, result and a _fatto flag as public module fields, so any code in the program reads
' and writes the same values without passing them around. GeneraDatiEsempio clears every flag and
' fills these fields with sample data. CalcolaMuPilA, Calcola_n and Calcola_omega derive ratios
' from the pilA and pilB fields and snap each one to a discrete table level; the last two also
' store that level in pilB_nutili and pilB_omegau.
Imports MideVan.NorNTC14gen08
Imports MideVan

Partial Module Module1
    ''' <summary>
    ''' Assigned once in Main before the main form is created, so code that runs inside the form
    ''' finds it already set.
    ''' </summary>
    Friend g_dp As EstDatiProgramma
    '--------------------------------------------------------------------------
    ' variabili globali generali
    '--------------------------------------------------------------------------
    Public pilA_fatto, pilB_fatto, murN_fatto, murP_fatto As Boolean
    Public trav_fatto, sola_fatto, piap_fatto, nerv_fatto As Boolean
    '--------------------------------------------------------------------------
    ' pilastro con solo pressoflessione retta
    '--------------------------------------------------------------------------
    Public pilA_nfuoco As Double ' forza di compressione caratteristica per effetto dell'incendio
    Public pilA_nresis As Double ' forza di compressione resistente
    Public pilA_nrlati As Integer ' numero di lati esposti al fuoco
    Public pilA_calcol As Integer ' 1 o 2=NTC o vecchia normativa
#Region "Variabili pilastro verifica grafica per 01 02 03"
    '=================================================================
    ' variabili aggiunte per verifica grafica
    '=================================================================
    Public pilA_ba_02 As bmin_a_mu02 ' verifica grafica
    Public pilA_ba_05 As bmin_a_mu05 ' verifica grafica
    Public pilA_ba_07 As bmin_a_mu07_pl ' verifica grafica
    Public pilA_ba_1l As bmin_a_mu07_1l ' verifica grafica
#End Region
    Public pilA_rminut As Resistenza
    ' --------------------------------------------------------------------------
    ' parametri incogniti pilastro verifica geometrica
    ' --------------------------------------------------------------------------
    Public pilA_cls_ec As NorNTC14gen08.ClasseCLS
    Public pilA_cls_ac As Double
    Public pilA_acc_ec As NorNTC14gen08.ClasseBar
    Public pilA_acc_as As Double
    Public pilA_lunghe As Double ' lunghezza equivalente effettiva del pilastro
    Public pilA_larghe As Double ' larghezza equivalente effettiva in mm del pilastro
    Public pilA_bminim As Double ' dimensione minima del pilastro
    Public pilA_coprif As Double ' copriferro per la classe di durata dell'elemento
    Public pilA_nbarre As Double
    Public pilA_rformu As Double
    ' --------------------------------------------------------------------------
    ' descrizione del modello esaminato
    ' --------------------------------------------------------------------------
    Public pilA_descri As String
    Public pilA_tabell As Boolean
    '--------------------------------------------------------------------------
    ' pilastro in c.a. semplice o composto presso flesso non verificato con
    ' il metodo tabellare
    '--------------------------------------------------------------------------
    Public pilB_nfuoco As Double ' forza di compressione caratteristica per effetto incendio
    Public pilB_calcol As Integer ' 1 o 2=NTC o vecchia normativa
    Public pilB_rminut As Resistenza
    ' --------------------------------------------------------------------------
    ' parametri incogniti pilastro verifica geometrica
    ' --------------------------------------------------------------------------
    Public pilB_cls_ec As NorNTC14gen08.ClasseCLS
    Public pilB_cls_ac As Double
    Public pilB_acc_ec As NorNTC14gen08.ClasseBar
    Public pilB_acc_as As Double
    ' --------------------------------------------------------------------------
    ' descrizione del modello esaminato
    ' --------------------------------------------------------------------------
    Public pilB_descri As String
    ''' <summary>
    ''' Written only by Calcola_n, which leaves it at 0.15, 0.3, 0.5 or 0.7.
    ''' </summary>
    Public pilB_nutili As Double
    ''' <summary>
    ''' Written only by Calcola_omega, which leaves it at 0.1, 0.5 or 1.
    ''' </summary>
    Public pilB_omegau As Double
#Region "Variabili dichiarate per verifica grafica sollecitazione centrata"
    ''' <summary>
    ''' The four n levels (015, 030, 050, 070) and three omega levels (01, 05, 10) in these field
    ''' names match the values that Calcola_n and Calcola_omega store in pilB_nutili and
    ''' pilB_omegau.
    ''' </summary>
    Public pilB_ba_015_01 As bmin_a_n015_omega01
    Public pilB_ba_015_05 As bmin_a_n015_omega05
    Public pilB_ba_015_10 As bmin_a_n015_omega10
    Public pilB_ba_030_01 As bmin_a_n030_omega01
    Public pilB_ba_030_05 As bmin_a_n030_omega05
    Public pilB_ba_030_10 As bmin_a_n030_omega10
    Public pilB_ba_050_01 As bmin_a_n050_omega01
    Public pilB_ba_050_05 As bmin_a_n050_omega05
    Public pilB_ba_050_10 As bmin_a_n050_omega10
    Public pilB_ba_070_01 As bmin_a_n070_omega01
    Public pilB_ba_070_05 As bmin_a_n070_omega05
    Public pilB_ba_070_10 As bmin_a_n070_omega10
#End Region
    '--------------------------------------------------------------------------
    ' muro non portante
    '--------------------------------------------------------------------------
    Public murN_calcol As Integer ' 1 o 2=NTC o vecchia normativa
    Public murN_spesso As Spess_muri_noport
    Public murN_rminut As Resistenza

    Public murN_descri As String
    '--------------------------------------------------------------------------
    ' muro portante con solo pressoflessione retta
    '--------------------------------------------------------------------------
    Public murP_nfuoco As Double ' forza di compressione caratteristica dovuto all'incendio
    Public murP_nresis As Double ' forza di compressione resistente a freddo

    Public murP_calcol As Integer ' 1 o 2=NTC o vecchia normativa
    Public murP_nrlati As Integer
    Public murP_rminut As Resistenza

    Public murP_descri As String
    Public murP_sa_035_1l As smin_a_mu035_1l
    Public murP_sa_035_2l As smin_a_mu035_2l
    Public murP_sa_070_1l As smin_a_mu070_1l
    Public murP_sa_070_2l As smin_a_mu070_2l
    Public murP_muutil As Double
    '
    Public trav_tipolo As Integer ' tipo di elemento
    Public trav_tiptra As Integer

    Public trav_calcol As Integer
    Public trav_rminut As Resistenza ' risultati
    Public trav_descri As String

    '--------------------------------------------------------------------------
    ' travi nello spessore della parete simmetricamente armate
    '--------------------------------------------------------------------------
    Public trav_b_a_bw_sa As trav_bmin_a_sa ' verifica grafica  
    '--------------------------------------------------------------------------
    ' travi a collegamento con elementi muro
    '--------------------------------------------------------------------------
    Public trav_b_a_bw_co As trav_bmin_a_co
    '--------------------------------------------------------------------------
    '  solaio   verifica 5.7
    '--------------------------------------------------------------------------
    Public sola_tipolo As Integer
    Public sola_lx_ly As Integer
    Public sola_calcol As Integer
    Public sola_rminut As Resistenza
    Public sola_descri As String

    Public sola_hs_a_1w As solaio_hs_a_1way
    Public sola_hs_a_2wmin As solaio_hs_a_2waymin
    Public sola_hs_a_2wmag As solaio_hs_a_2waymag
    '--------------------------------------------------------------------------
    '  piastre piane   verifica 5.8
    '--------------------------------------------------------------------------
    Public piap_calcol As Integer
    Public piap_rminut As Resistenza
    Public piap_descri As String
    Public piap_hs_a As piapiane_hs_a
    '--------------------------------------------------------------------------
    '  piastre   verifica 5.9
    '--------------------------------------------------------------------------
    Public nerv_calcol As Integer
    Public nerv_tipolo As Integer
    Public nerv_rminut As Resistenza
    Public nerv_descri As String
    Public nerv_ba_hsa_sa As nervate_b_a_hs_a_sa
    Public nerv_ba_hsa_lv As nervate_b_a_hs_a_lv
    '
    Sub Main()
        '--------------------------------------------------------------------------
        Dim tabMod As New List(Of MideVan03.Chiave.IndiceModulo)(New MideVan03.Chiave.IndiceModulo() {3})
        g_dp = New EstDatiProgramma("", 0, _
                                    "IS FuocTab", "ft", "fct", "15", tabMod.ToArray, "0001", Nothing, Nothing, Nothing, Nothing)
        ' If the start-up check returns False, Main returns before any window is created and the
        ' program ends.
        If g_dp.AvvioProgramma = False Then
            Exit Sub
        End If

        ' Visual styles are enabled before the first form is constructed, so they apply to that
        ' form's controls.
        Application.EnableVisualStyles()
        Application.DoEvents()
        Dim frmA As New Principale
        ' An exception that escapes the message loop is shown with its full text, including the
        ' stack trace; Main then returns and the program ends.
        Try
            Application.Run(frmA)
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "IS FuocTab", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Loads a complete sample case. It sets every _fatto flag to False first, then assigns inputs
    ''' for each element kind. It does not set pilB_nutili or pilB_omegau; Calcola_n and
    ''' Calcola_omega derive those later.
    ''' </summary>
    Public Sub GeneraDatiEsempio()
        '--------------------------------------------------------------------------
        ' pilastro in c.a. semplice o composto presso flesso verificato con
        ' il metodo tabellare
        '--------------------------------------------------------------------------
        pilA_fatto = False
        pilB_fatto = False
        murN_fatto = False
        murP_fatto = False
        trav_fatto = False
        sola_fatto = False
        piap_fatto = False
        nerv_fatto = False
        pilA_nfuoco = 500
        pilA_nresis = 1000
        pilA_nrlati = 2
        pilA_calcol = 1
        ' pilA_bminim and pilA_coprif are assigned again further down, so the values left after
        ' this routine are 300 and 45, not 200 and 25.
        pilA_bminim = 200
        pilA_coprif = 25
        pilA_ba_02 = bmin_a_mu02.b200a25
        pilA_ba_05 = bmin_a_mu05.b200a25
        pilA_ba_07 = bmin_a_mu07_pl.b200a32
        pilA_ba_1l = bmin_a_mu07_1l.b155a25
        pilA_cls_ec = ClasseCLS.C28_35
        pilA_cls_ac = 1200
        pilA_acc_ec = ClasseBar.C
        pilA_acc_as = 9.048
        pilA_lunghe = 4
        pilA_larghe = 400
        pilA_bminim = 300
        pilA_coprif = 45
        pilA_nbarre = 8
        pilA_descri = "Pilastro n. 01 piano terra ..."

        ' With these pilB inputs, calling Calcola_n and Calcola_omega gives the ratios that select
        ' one of the twelve pilB_ba_ fields.
        pilB_nfuoco = 50000
        pilB_calcol = 1
        pilB_cls_ec = ClasseCLS.C45_55
        pilB_cls_ac = 1200
        pilB_acc_ec = ClasseBar.C
        pilB_acc_as = 9.048
        pilB_descri = "Pilastro n. 01 piano terra ..."

        murN_calcol = 1
        murN_descri = "Muro non portante situato al secondo piano."

        murP_nfuoco = 3500
        murP_nresis = 10000
        murP_calcol = 1
        murP_nrlati = 1
        murP_descri = "Muro portante situato al terzo piano."
        ' --------------------------------------------------------------------------
        ' trave b_a
        ' --------------------------------------------------------------------------
        trav_tipolo = 1
        trav_tiptra = 1
        trav_calcol = 1
        trav_descri = "Trave..."
        sola_tipolo = 2
        sola_lx_ly = 1
        sola_calcol = 1
        sola_hs_a_1w = solaio_hs_a_1way.hs060_a10
        sola_hs_a_2wmin = solaio_hs_a_2waymin.hs060_a10
        sola_hs_a_2wmag = solaio_hs_a_2waymag.hs060_a10
        sola_descri = "Solaio..."
        piap_calcol = 1
        piap_descri = "Piastre piane..."
        nerv_calcol = 1
        nerv_tipolo = 1
        nerv_descri = "Piastra nervata in cemento armato precompresso."
    End Sub
    ''' <summary>
    ''' Returns the level 0.2, 0.5 or 0.7 for the ratio pilA_nfuoco / pilA_nresis. With the sample
    ''' 500 / 1000 the ratio is 0.5, so mu ends at 0.5. If pilA_nresis is 0, the Double division
    ''' gives Infinity or NaN; both fail every test and mu stays 0.7.
    ''' </summary>
    Public Function CalcolaMuPilA() As Double
        Dim mu As Double, nud As Double
        nud = pilA_nfuoco / pilA_nresis
        mu = 0.7
        ' The tests run from the largest threshold to the smallest, so the last true test decides.
        ' Any ratio above 0.7 also keeps the default 0.7.
        If nud <= 0.7 Then
            mu = 0.7
        End If
        If nud <= 0.5 Then
            mu = 0.5
        End If
        If nud <= 0.2 Then
            mu = 0.2
        End If
        CalcolaMuPilA = mu
    End Function
    ''' <returns>rapporto nud tra carico assiale e resistenza della sezione</returns>
    Public Function Calcola_n() As Double
        Dim nud As Double
        Dim fyd, fcd As Double, b, As_con_2, Ac As Double
        '
        fyd = BarFyd(BarFyk(pilB_acc_ec), 1.15)
        fcd = ClsFcd(ClsFck(pilB_cls_ec))
        '
        b = pilB_cls_ac
        As_con_2 = pilB_acc_as
        ' Despite its name, Ac is not an area. It is 0.7 times (pilB_cls_ac * fcd + pilB_acc_as *
        ' fyd), the denominator of nud. For example, a denominator of 200000 with pilB_nfuoco =
        ' 50000 gives nud = 0.25.
        Ac = 0.7 * (b * fcd + As_con_2 * fyd)
        '
        nud = pilB_nfuoco / Ac
        '
        If nud <= 0.15 Then
            pilB_nutili = 0.15
        ElseIf nud <= 0.3 Then
            pilB_nutili = 0.3
        ElseIf nud <= 0.5 Then
            pilB_nutili = 0.5
        Else
            pilB_nutili = 0.7
        End If
        ' The caller receives the unrounded ratio; the table level is available only through
        ' pilB_nutili.
        Calcola_n = nud
    End Function
    ''' <summary>
    ''' Returns the ratio pilB_acc_as * fyd / (pilB_cls_ac * fcd) and stores its table level in
    ''' pilB_omegau as a side effect.
    ''' </summary>
    Public Function Calcola_omega() As Double
        Dim fyd, fcd, b, As_con_2, Ac As Double
        fyd = BarFyd(BarFyk(pilB_acc_ec), 1.15)
        fcd = ClsFcd(ClsFck(pilB_cls_ec))
        b = pilB_cls_ac
        As_con_2 = pilB_acc_as
        ' Unlike Calcola_n, this denominator has no 0.7 factor and no steel term.
        Ac = b * fcd
        Calcola_omega = As_con_2 * fyd / Ac
        ' The result is first assigned to the function name and then tested. For example, 0.3
        ' gives 0.5, while anything above 0.5 gives 1. A zero denominator with a positive
        ' numerator yields Infinity, which also gives 1.
        If Calcola_omega <= 0.1 Then
            pilB_omegau = 0.1
        ElseIf Calcola_omega <= 0.5 Then
            pilB_omegau = 0.5
        Else
            pilB_omegau = 1
        End If
    End Function
End Module
