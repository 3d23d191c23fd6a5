' Builds the default settings tree for the wall program, with every label in English or Italian.
' One function does all the work: it creates a root PrmParametri, adds top-level branches and one
' sub-branch, opens folders inside them and fills each folder with typed parameters (boolean,
' colour, number, integer, choice from a list). Each parameter carries a numeric identifier, a
' label and a default. Each label pair is chosen by testing g_dp.CodiceLingua against "en" without
' regard to case, while identifiers, defaults and limits are written identically in both branches.
' Parameters always land in the folder created most recently, so the order of calls defines the
' layout of the tree.
Imports System.Math
Imports MideVan.UMis
Imports MideVan.SmbMat
Imports MideVan.GEO

Namespace TorreVik
Partial Module Module1_mur


#Region "Parametri Muro - default"
    ''' <summary>
    ''' Returns a new tree on every call, since the root is created with New each time. The
    ''' top-level branches, in order, are user interface, drawing (with a reinforcement sub-branch),
    ''' design and computation. Within each parameter kind the identifiers used here are all
    ''' distinct, while the same number recurs across kinds (boolean 0, number 0 and colour 0 all
    ''' sit in the Sections folder). A new parameter therefore needs an identifier not yet taken
    ''' within its own kind, and the same identifier and default in both language branches.
    ''' </summary>
    Private Function CreaParametriDefault_Generali() As MideVan.PrmParametri 'Generali
        ' Current folder. Every AggiungiPar call below targets whichever folder was assigned last,
        ' so a parameter added before the next AggiungiCartella joins the previous folder.
        Dim PrmCartella As MideVan.PrmParCartella
        Dim PrmParametri As MideVan.PrmParametri

        ' String.Compare with ignoreCase True returns 0 for "en", "EN" or "En". Any other code,
        ' including Nothing (which compares as less than any string), takes the Italian branch.
        ' The same test is repeated before every block below, so for a given code all labels come
        ' from one language.
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmParametri = New MideVan.PrmParametri("Options for Walls")
        Else
            PrmParametri = New MideVan.PrmParametri("Opzioni Muri")
        End If
        ' Current branch. It is reassigned for each top-level branch, so folders added through it
        ' always go to the branch created most recently.
        Dim PrmRamo As MideVan.PrmParRamo
        ' Holds the reinforcement sub-branch separately from PrmRamo, so that its folders nest one
        ' level deeper under Drawing while PrmRamo still points at Drawing.
        Dim parent As MideVan.PrmParRamo
        '-Interfaccia Utente--------------------------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' First top-level branch. Its single folder holds the start-up language choice and the
            ' parallel-processing switch.
            PrmRamo = PrmParametri.AggiungiRamo("User Interface")
            PrmCartella = PrmRamo.AggiungiCartella("General")
        Else
            PrmRamo = PrmParametri.AggiungiRamo("Interfaccia Utente")
            PrmCartella = PrmRamo.AggiungiCartella("Generale")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Choice parameter whose last argument is a zero-based index into the options array,
            ' so 0 selects "Automatic"/"Automatico". The language names stay untranslated in both
            ' lists. Both arrays must keep the same length and order, because the default is given
            ' as a position, not as text.
            PrmCartella.AggiungiParIndiceStringa(1, "Start language", New String() {"Automatic", "Italiano", "English"}, 0)
        Else
            PrmCartella.AggiungiParIndiceStringa(1, "Lingua all'avvio", New String() {"Automatico", "Italiano", "English"}, 0)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Boolean identifier 14 sits in this folder, away from booleans 0 to 2 in the Sections
            ' folder. Identifiers are not assigned in folder order, so a parameter's place in the
            ' tree says nothing about its number.
            PrmCartella.AggiungiParBoolean(14, "Allow parallel processing.", True)
        Else
            PrmCartella.AggiungiParBoolean(14, "Permetti calcolo parallelo.", True)
        End If
        '-Disegno--------------------------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Drawing branch. PrmRamo points here from now on, through the Sections, Soil, Loads
            ' and Charts folders and while the reinforcement sub-branch is attached below.
            PrmRamo = PrmParametri.AggiungiRamo("Drawing")
            PrmCartella = PrmRamo.AggiungiCartella("Sections")
        Else
            PrmRamo = PrmParametri.AggiungiRamo("Disegno")
            PrmCartella = PrmRamo.AggiungiCartella("Sezioni")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Number parameter with a trailing limit argument: 0.04 is the default factor and
            ' 0.001 the bound, and it carries no physical dimension (NESSUNA).
            PrmCartella.AggiungiParDoubleConvalidaMin(0, "Dimension's text font heigth factor.", Dimensione.NESSUNA, 0.04, 0.001)
        Else
            PrmCartella.AggiungiParDoubleConvalidaMin(0, "Coefficiente per dimensione testi quote.", Dimensione.NESSUNA, 0.04, 0.001)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Number identifier 1 follows 0 within the number kind. The booleans and colours added
            ' next start again at 0, because each kind is numbered on its own.
            PrmCartella.AggiungiParDoubleConvalidaMin(1, "Properties's text font heigth factor.", Dimensione.NESSUNA, 0.06, 0.002)
        Else
            PrmCartella.AggiungiParDoubleConvalidaMin(1, "Coefficiente per dimensione testi proprietà.", Dimensione.NESSUNA, 0.06, 0.002)
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Boolean 0 coexists with number 0 in this folder, so a parameter is told apart by its
            ' kind together with its number, not by the number alone.
            PrmCartella.AggiungiParBoolean(0, "Arrange dimensions' text.", True)
        Else
            PrmCartella.AggiungiParBoolean(0, "Adatta testi quote.", True)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(1, "Display vertices' indices.", False)
        Else
            PrmCartella.AggiungiParBoolean(1, "Disegna la numerazione dei vertici.", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Colours are System.Drawing.Color values, given either as named colours or through
            ' FromArgb.
            PrmCartella.AggiungiParColor(0, "Color of the sections.", System.Drawing.Color.AliceBlue)
        Else
            PrmCartella.AggiungiParColor(0, "Colore sezioni.", System.Drawing.Color.AliceBlue)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' FromArgb takes alpha first, so 255 makes this colour fully opaque. The same value,
            ' 206/255/206, is reused for the properties text colour just below.
            PrmCartella.AggiungiParColor(1, "Color of the text in sections' list.", System.Drawing.Color.FromArgb(255, 206, 255, 206))
        Else
            PrmCartella.AggiungiParColor(1, "Colore testi in liste sezioni.", System.Drawing.Color.FromArgb(255, 206, 255, 206))
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(2, "Color of the texts for properties.", System.Drawing.Color.FromArgb(255, 206, 255, 206))
        Else
            PrmCartella.AggiungiParColor(2, "Colore testi proprietà.", System.Drawing.Color.FromArgb(255, 206, 255, 206))
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(3, "Color for directions and additional informations.", System.Drawing.Color.Red)
        Else
            PrmCartella.AggiungiParColor(3, "Colore per indicazioni e infomazioni aggiuntive.", System.Drawing.Color.Red)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(2, "Automatically center sections.", True)
        Else
            PrmCartella.AggiungiParBoolean(2, "Centra le sezioni automaticamente.", True)
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Soil folder under Drawing. Its colours take identifiers 7 and 8, while colour
            ' identifiers 4 to 6 appear later, in the reinforcement Graphics folder.
            PrmCartella = PrmRamo.AggiungiCartella("Soil")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Terreno")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Back soil (monte) and front soil (valle) are separate entries, identifiers 7 and 8,
            ' each fully opaque through alpha 255.
            PrmCartella.AggiungiParColor(7, "Color of back soil.", System.Drawing.Color.FromArgb(255, 255, 204, 153))
        Else
            PrmCartella.AggiungiParColor(7, "Colore terreno di monte.", System.Drawing.Color.FromArgb(255, 255, 204, 153))
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(8, "Color of front soil.", System.Drawing.Color.FromArgb(255, 120, 255, 120))
        Else
            PrmCartella.AggiungiParColor(8, "Colore terreno di valle.", System.Drawing.Color.FromArgb(255, 120, 255, 120))
        End If

        'Carichi -------------------------------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Loads folder, still inside the Drawing branch because PrmRamo has not been
            ' reassigned.
            PrmCartella = PrmRamo.AggiungiCartella("Loads")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Carichi")
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Plain AggiungiParDouble takes no limit argument, unlike the ConvalidaMin variant
            ' used for the text factors, so this scale has only a default of 1.
            PrmCartella.AggiungiParDouble(16, "Graphic scale.", Dimensione.NESSUNA, 1)
        Else
            PrmCartella.AggiungiParDouble(16, "Scala carichi.", Dimensione.NESSUNA, 1)
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(20, "Label in column", False)
        Else
            PrmCartella.AggiungiParBoolean(20, "Etichette in colonna", False)
        End If
        'Grafici------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Charts folder. From here on most quantities get a fill colour and a line colour with
            ' consecutive identifiers (9/10, 23/24, 25/26, 11/12 and so on).
            PrmCartella = PrmRamo.AggiungiCartella("Charts")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Grafici")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Two separate text heights are kept: 0.4 for the screen and 0.6 for the report, both
            ' dimensionless like the other drawing factors.
            PrmCartella.AggiungiParDouble(17, "Text heigth - monitor", Dimensione.NESSUNA, 0.4)
        Else
            PrmCartella.AggiungiParDouble(17, "Altezze testi - a monitor", Dimensione.NESSUNA, 0.4)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(18, "Text heigth - report", Dimensione.NESSUNA, 0.6)
        Else
            PrmCartella.AggiungiParDouble(18, "Altezze testi - in relazione", Dimensione.NESSUNA, 0.6)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Each If block from here adds two parameters, so both branches must add the same pair
            ' in the same order. The fill is opaque light grey (230/230/230) and the line is
            ' DarkGray.
            PrmCartella.AggiungiParColor(9, "Color for bending sf (fill)", System.Drawing.Color.FromArgb(255, 230, 230, 230))
            PrmCartella.AggiungiParColor(10, "Colore for bending sf (line)", System.Drawing.Color.DarkGray)
        Else
            PrmCartella.AggiungiParColor(9, "Colore fs flessione (riempimento)", System.Drawing.Color.FromArgb(255, 230, 230, 230))
            PrmCartella.AggiungiParColor(10, "Colore fs flessione (bordo)", System.Drawing.Color.DarkGray)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Identifiers 23 to 26 for the shear and stress pairs come after 22, which is used
            ' further down for the seepage line colour.
            PrmCartella.AggiungiParColor(23, "Color shear sf (fill)", System.Drawing.Color.FromArgb(255, 230, 230, 230))
            PrmCartella.AggiungiParColor(24, "Color shear sf (line)", System.Drawing.Color.DarkGray)
        Else
            PrmCartella.AggiungiParColor(23, "Colore fs taglio (riempimento)", System.Drawing.Color.FromArgb(255, 230, 230, 230))
            PrmCartella.AggiungiParColor(24, "Colore fs taglio (bordo)", System.Drawing.Color.DarkGray)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Here fill and line share DarkGray, as do the moment, shear and axial-force pairs
            ' below, each of which uses one colour for both.
            PrmCartella.AggiungiParColor(25, "Color stress sf (fill)", System.Drawing.Color.DarkGray)
            PrmCartella.AggiungiParColor(26, "Color stress sf (line)", System.Drawing.Color.DarkGray)
        Else
            PrmCartella.AggiungiParColor(25, "Colore fs tensioni (riempimento)", System.Drawing.Color.DarkGray)
            PrmCartella.AggiungiParColor(26, "Colore fs tensioni (bordo)", System.Drawing.Color.DarkGray)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(11, "Color bending (fill)", System.Drawing.Color.DarkViolet)
            PrmCartella.AggiungiParColor(12, "Color bending (line)", System.Drawing.Color.DarkViolet)
        Else
            PrmCartella.AggiungiParColor(11, "Colore momento (riempimento)", System.Drawing.Color.DarkViolet)
            PrmCartella.AggiungiParColor(12, "Colore momento (bordo)", System.Drawing.Color.DarkViolet)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(13, "Colore shear (fill)", System.Drawing.Color.FromArgb(255, 192, 23, 90))
            PrmCartella.AggiungiParColor(14, "Colore shear (line)", System.Drawing.Color.FromArgb(255, 192, 23, 90))
        Else
            PrmCartella.AggiungiParColor(13, "Colore taglio (riempimento)", System.Drawing.Color.FromArgb(255, 192, 23, 90))
            PrmCartella.AggiungiParColor(14, "Colore taglio (bordo)", System.Drawing.Color.FromArgb(255, 192, 23, 90))
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(15, "Color axial force (fill)", System.Drawing.Color.FromArgb(255, 250, 200, 50))
            PrmCartella.AggiungiParColor(16, "Color axial force (line)", System.Drawing.Color.FromArgb(255, 250, 200, 50))
        Else
            PrmCartella.AggiungiParColor(15, "Colore sforzo normale (riempimento)", System.Drawing.Color.FromArgb(255, 250, 200, 50))
            PrmCartella.AggiungiParColor(16, "Colore sforzo normale (bordo)", System.Drawing.Color.FromArgb(255, 250, 200, 50))
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Forces and pressures use a different hue for the fill than for the line
            ' (OrangeRed/Red, LightGreen/Green).
            PrmCartella.AggiungiParColor(17, "Color forces (fill)", System.Drawing.Color.OrangeRed)
            PrmCartella.AggiungiParColor(18, "Color forces (line)", System.Drawing.Color.Red)
        Else
            PrmCartella.AggiungiParColor(17, "Colore forze (riempimento)", System.Drawing.Color.OrangeRed)
            PrmCartella.AggiungiParColor(18, "Colore forze (bordo)", System.Drawing.Color.Red)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(19, "Color pressures (fill)", System.Drawing.Color.LightGreen)
            PrmCartella.AggiungiParColor(20, "Color pressures (line)", System.Drawing.Color.Green)
        Else
            PrmCartella.AggiungiParColor(19, "Colore pressioni (riempimento)", System.Drawing.Color.LightGreen)
            PrmCartella.AggiungiParColor(20, "Colore pressioni (bordo)", System.Drawing.Color.Green)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Last chart pair: the fill is an opaque FromArgb blue and the line is Blue.
            ' Identifiers 21 and 22 end the run that began at 9 at the top of this folder.
            PrmCartella.AggiungiParColor(21, "Color hydraulic seepage forces (fill)", System.Drawing.Color.FromArgb(255, 0, 140, 198))
            PrmCartella.AggiungiParColor(22, "Color hydraulic seepage forces (line)", System.Drawing.Color.Blue)
        Else
            PrmCartella.AggiungiParColor(21, "Colore sottopressioni idrauliche (riempimento)", System.Drawing.Color.FromArgb(255, 0, 140, 198))
            PrmCartella.AggiungiParColor(22, "Colore sottopressioni idrauliche (bordo)", System.Drawing.Color.Blue)
        End If
        ' -----------------------------------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' This sub-branch is created from the Drawing branch, not from the root, so the three
            ' folders below nest under Drawing. The result goes into parent, which leaves PrmRamo
            ' on Drawing.
            parent = PrmRamo.AggiungiRamo("Reinforcements")
        Else
            parent = PrmRamo.AggiungiRamo("Armatura")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' From here to the Dimensions folder, folders are added through parent, not PrmRamo.
            ' Switching these calls to PrmRamo would move the folders up one level.
            PrmCartella = parent.AggiungiCartella("Exploded view")
        Else
            PrmCartella = parent.AggiungiCartella("Esplosi")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Number tagged with dimension LUNGHEZZA, default 100, so unlike NESSUNA values it is
            ' marked as a length. The doubled quotes are VB escapes that put quotation marks
            ' inside the label.
            PrmCartella.AggiungiParDouble(5, "Distance ""Wall"" - ""Exploded elements"".", Dimensione.LUNGHEZZA, 100)
        Else
            PrmCartella.AggiungiParDouble(5, "Distanza ""Muro"" - ""Esplosi"".", Dimensione.LUNGHEZZA, 100)
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Group spacing and in-group bar spacing come in stem/footing pairs: stem 50 and 5,
            ' footing 30 and 5, with identifiers 2/10 and 3/11.
            PrmCartella.AggiungiParDouble(2, "Distance between groups (stem).", Dimensione.LUNGHEZZA, 50)
        Else
            PrmCartella.AggiungiParDouble(2, "Distanza tra i gruppi (muro).", Dimensione.LUNGHEZZA, 50)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(10, "Distance between bars of the same group (stem).", Dimensione.LUNGHEZZA, 5)
        Else
            PrmCartella.AggiungiParDouble(10, "Distanza tra i ferri dello stesso gruppo (muro).", Dimensione.LUNGHEZZA, 5)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(3, "Distance between groups (footing).", Dimensione.LUNGHEZZA, 30)
        Else
            PrmCartella.AggiungiParDouble(3, "Distanza tra i gruppi (fondazione).", Dimensione.LUNGHEZZA, 30)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(11, "Distance between bars of the same group (footing).", Dimensione.LUNGHEZZA, 5)
        Else
            PrmCartella.AggiungiParDouble(11, "Distanza tra i ferri dello stesso gruppo (fondazione).", Dimensione.LUNGHEZZA, 5)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Graphics folder under the reinforcement sub-branch. Its colours take identifiers 4
            ' to 6, which lie between colour 3 in Sections and colour 7 in Soil.
            PrmCartella = parent.AggiungiCartella("Graphics")
        Else
            PrmCartella = parent.AggiungiCartella("Grafica")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(4, "Color for Exploded elements.", System.Drawing.Color.Lime)
        Else
            PrmCartella.AggiungiParColor(4, "Colore Esplosi.", System.Drawing.Color.Lime)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParColor(5, "Color Bars.", System.Drawing.Color.Violet)
        Else
            PrmCartella.AggiungiParColor(5, "Colore Ferri.", System.Drawing.Color.Violet)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Selected bars default to Red, distinct from the Violet used for bars.
            PrmCartella.AggiungiParColor(6, "Color for selected Bars.", System.Drawing.Color.Red)
        Else
            PrmCartella.AggiungiParColor(6, "Colore Ferri selezionati.", System.Drawing.Color.Red)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Dimensions folder, the last one under parent. After it, PrmRamo is reassigned and
            ' parent is not used again.
            PrmCartella = parent.AggiungiCartella("Dimensions")
        Else
            PrmCartella = parent.AggiungiCartella("Quote")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Two text heights of 5 and a title distance of 10, all LUNGHEZZA, are added in the
            ' order 7, 9, 8, so identifier order and call order differ.
            PrmCartella.AggiungiParDouble(7, "Heigth of bars' dimensions text.", Dimensione.LUNGHEZZA, 5)
        Else
            PrmCartella.AggiungiParDouble(7, "Altezza testo quote ferri.", Dimensione.LUNGHEZZA, 5)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(9, "Heigth of bars' title text.", Dimensione.LUNGHEZZA, 5)
        Else
            PrmCartella.AggiungiParDouble(9, "Altezza testo Titolo ferri.", Dimensione.LUNGHEZZA, 5)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(8, "Distance Title shape - bar.", Dimensione.LUNGHEZZA, 10)
        Else
            PrmCartella.AggiungiParDouble(8, "Distanza Titolo forma - ferro.", Dimensione.LUNGHEZZA, 10)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Design branch replaces Drawing in PrmRamo, and every folder from here to the Seism
            ' folder belongs to it.
            PrmRamo = PrmParametri.AggiungiRamo("Design")
            PrmCartella = PrmRamo.AggiungiCartella("Diameters")
        Else
            PrmRamo = PrmParametri.AggiungiRamo("Progetto")
            PrmCartella = PrmRamo.AggiungiCartella("Diametri")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Bar diameters are tagged NESSUNA, with the unit written into the label as [mm]. The
            ' values are 12 for skin bars and 14, 18 and 22 for the three strength-bar entries,
            ' with identifiers 12 to 15.
            PrmCartella.AggiungiParDouble(12, "Skin bars [mm].", Dimensione.NESSUNA, 12)
        Else
            PrmCartella.AggiungiParDouble(12, "Ferri di pelle [mm].", Dimensione.NESSUNA, 12)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(13, "Strength bars (1) [mm].", Dimensione.NESSUNA, 14)
        Else
            PrmCartella.AggiungiParDouble(13, "Ferri di forza (1) [mm].", Dimensione.NESSUNA, 14)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(14, "Strength bars (2) [mm].", Dimensione.NESSUNA, 18)
        Else
            PrmCartella.AggiungiParDouble(14, "Ferri di forza (2) [mm].", Dimensione.NESSUNA, 18)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(15, "Strength bars (3) [mm].", Dimensione.NESSUNA, 22)
        Else
            PrmCartella.AggiungiParDouble(15, "Ferri di forza (3) [mm].", Dimensione.NESSUNA, 22)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Anchorage lengths")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Lunghezze ancoraggio")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' The only integer parameter in the tree, identifier 0 of its kind with default 15. It
            ' shares the folder with number 19, default 20, and both are dimensionless.
            PrmCartella.AggiungiParInteger(0, "Number of diameters", Dimensione.NESSUNA, 15)
        Else
            PrmCartella.AggiungiParInteger(0, "Numero diametri", Dimensione.NESSUNA, 15)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDouble(19, "Minimum length", Dimensione.NESSUNA, 20)
        Else
            PrmCartella.AggiungiParDouble(19, "Lunghezza minima", Dimensione.NESSUNA, 20)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Bending check")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Verifica a pressoflessione")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Booleans 18 and 19 differ in default: axial force is considered for the stem (True)
            ' but not for the footing (False).
            PrmCartella.AggiungiParBoolean(18, "stem: consider the effect of the Axial Force", True)
        Else
            PrmCartella.AggiungiParBoolean(18, "fusto: considera l'effetto dello Sforzo Normale", True)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(19, "footing: consider the effect of the Axial Force", False)
        Else
            PrmCartella.AggiungiParBoolean(19, "fondazione: considera l'effetto dello Sforzo Normale", False)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Shear check")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Verifica a taglio")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Four flags, identifiers 3, 4, 23 and 24, split by code (NTC or Eurocode) and by part
            ' (stem or footing), and all default to False. The bracketed clause references are
            ' part of the label text only.
            PrmCartella.AggiungiParBoolean(3, "(NTC only) r.c., stem: use variable inclination of concrete struts [NTC08 4.1.2.1.3.2]", False)
        Else
            PrmCartella.AggiungiParBoolean(3, "(solo NTC) c.a., fusto: utilizza inclinazione bielle compresse variabile [NTC08 4.1.2.1.3.2]", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(4, "(NTC only) r.c., footing: use variable inclination of concrete struts [NTC08 4.1.2.1.3.2]", False)
        Else
            PrmCartella.AggiungiParBoolean(4, "(solo NTC) c.a., fondazione: utilizza inclinazione bielle compresse variabile [NTC08 4.1.2.1.3.2]", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(23, "(EC only) r.c., stem: use variable inclination of concrete struts [EN1992-1-1 6.3.2]", False)
        Else
            PrmCartella.AggiungiParBoolean(23, "(solo EC) c.a., fusto: utilizza inclinazione bielle compresse variabile [EN1992-1-1 6.3.2]", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(24, "(EC only) r.c., footing: use variable inclination of concrete struts [EN1992-1-1 6.3.2]", False)
        Else
            PrmCartella.AggiungiParBoolean(24, "(solo EC) c.a., fondazione: utilizza inclinazione bielle compresse variabile [EN1992-1-1 6.3.2]", False)
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Masonry footing shear check, off by default, kept in the same folder as the
            ' reinforced-concrete flags.
            PrmCartella.AggiungiParBoolean(10, "Masonry, footing: perform shear check", False)
        Else
            PrmCartella.AggiungiParBoolean(10, "Muratura, fondazione: esegui verifica al taglio", False)
        End If
        '------------------------------------------------------------------
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Crack width assessment (r.c.)")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Verifica a fessurazione (c.a.)")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Crack-width flags 25 to 27 default to True for the stem, False for the footing and
            ' True for the panel flange.
            PrmCartella.AggiungiParBoolean(25, "Stem: evaluate flexural crack width", True)
        Else
            PrmCartella.AggiungiParBoolean(25, "Fusto: esegui verifica a fessurazione", True)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(26, "Footing: evaluate flexural crack width", False)
        Else
            PrmCartella.AggiungiParBoolean(26, "Fondazione: esegui verifica a fessurazione", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(27, "Panel flange: evaluate flexural crack width", True)
        Else
            PrmCartella.AggiungiParBoolean(27, "Ali pannello: esegui verifica a fessurazione", True)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Sliding check")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Verifica a scorrimento")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Sliding options 5 and 6 have the same wording apart from the seismic versus
            ' non-seismic case, with defaults True and False respectively.
            PrmCartella.AggiungiParBoolean(5, "(NTC only) With seism: perform the check for sliding in DA1-C2 also for DA2 [NTC08 C7.11.6.2]", True)
        Else
            PrmCartella.AggiungiParBoolean(5, "(solo NTC) Con sisma: effettua la verifica a scorrimento in appr.1-comb.2 anche per appr.2 [NTC08 C7.11.6.2]", True)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(6, "(NTC only) Without seism: perform the check for sliding in DA1-C2 also for DA2 [NTC08 C6.5.3.1.1]", False)
        Else
            PrmCartella.AggiungiParBoolean(6, "(solo NTC) Senza sisma: effettua la verifica a scorrimento in appr.1-comb.2 anche per appr.2 [NTC08 C6.5.3.1.1]", False)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Global stability check")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Verifica di stabilità globale")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Global stability defaults: actions on the wall are excluded (9), while tieback and
            ' pile contributions are included (12, 13).
            PrmCartella.AggiungiParBoolean(9, "Include actions applied directly on the wall", False)
        Else
            PrmCartella.AggiungiParBoolean(9, "Includi le azioni applicate direttamente sul muro", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(12, "Consider the contribution of the tiebacks", True)
        Else
            PrmCartella.AggiungiParBoolean(12, "Considera il contributo dei tiranti", True)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(13, "Consider the contribution of the piles", True)
        Else
            PrmCartella.AggiungiParBoolean(13, "Considera il contributo dei pali", True)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Choice 0 with default index 1, so the initial selection is "Active pressure"/"Spinta
            ' attiva". Index 0 would be "None" and index 2 "Passive pressure".
            PrmCartella.AggiungiParIndiceStringa(0, "Contribution of the wall on piles", New String() {"None", "Active pressure", "Passive pressure"}, 1)
        Else
            PrmCartella.AggiungiParIndiceStringa(0, "Contributo del muro su pali", New String() {"Nessuno", "Spinta attiva", "Spinta passiva"}, 1)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Overturning check")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Verifica a ribaltamento")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Default index 2 selects the third option, "Resistance"/"Resistenza".
            PrmCartella.AggiungiParIndiceStringa(6, "Contribution of anchors", New String() {"None", "Applied tension", "Resistance"}, 2)
        Else
            PrmCartella.AggiungiParIndiceStringa(6, "Contributo dei tiranti", New String() {"Nessuno", "Tiro applicato", "Resistenza"}, 2)
        End If
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Piles")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Pali")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Pile choices 2, 3 and 4 all default to index 0, the first entry of each list. Choice
            ' 4 offers four options, so both of its arrays must hold four entries.
            PrmCartella.AggiungiParIndiceStringa(2, "Ground level", New String() {"Back", "Front"}, 0)
        Else
            PrmCartella.AggiungiParIndiceStringa(2, "Quota della stratigrafia di calcolo", New String() {"Monte", "Valle"}, 0)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParIndiceStringa(3, "Soil-pile-slab interaction", New String() {"None", "Bearing resistance"}, 0)
        Else
            PrmCartella.AggiungiParIndiceStringa(3, "Interazione terreno-pali-fondazione", New String() {"Nessuna", "Resistenza verticale"}, 0)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParIndiceStringa(4, "Transverse load resistance", New String() {"According to the costraint type", "The least", "Short-pile failure mode", "Long-pile failure mode"}, 0)
        Else
            PrmCartella.AggiungiParIndiceStringa(4, "Resistenza a traslazione", New String() {"Secondo vincolo in testa", "Minore", "Palo corto", "Palo lungo"}, 0)
        End If
        '------------------------------------------------------------------
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Anchorages")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Ancoraggi")
        End If
        '----
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Anchorages folder: boolean 17, the NTC-only R3 factor switch, is off by default.
            PrmCartella.AggiungiParBoolean(17, "(NTC only) Apply the factor R3 to all ULS Load cases (STR-GEO-EQU)", False)
        Else
            PrmCartella.AggiungiParBoolean(17, "(solo NTC) Applica il coefficiente R3 in tutti i casi di carico SLU (STR-GEO-EQU)", False)
        End If
        '----
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Numbers 22 and 23 are percentages whose two trailing values, 0 and 100, bracket the
            ' defaults of 30 for pretensioned anchors and 80 for passive anchors.
            PrmCartella.AggiungiParDoubleConvalidaMinMax(22, "Percentage of deformable bonded length, pretensioned anchors", Dimensione.NESSUNA, 30, 0, 100)
        Else
            PrmCartella.AggiungiParDoubleConvalidaMinMax(22, "Percentuale del tratto ancorato considerata deformabile, per tiranti attivi", Dimensione.NESSUNA, 30, 0, 100)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDoubleConvalidaMinMax(23, "Percentage of deformable bonded length, passive anchors", Dimensione.NESSUNA, 80, 0, 100)
        Else
            PrmCartella.AggiungiParDoubleConvalidaMinMax(23, "Percentuale del tratto ancorato considerata deformabile, per tiranti passivi", Dimensione.NESSUNA, 80, 0, 100)
        End If

        '----
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Seism folder, the last one in the Design branch.
            PrmCartella = PrmRamo.AggiungiCartella("Seism")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Sisma")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Four mid-height shift flags: 7 and 21 are for walls free to move and default to
            ' False, while 8 and 22 are for walls that cannot move and default to True. NTC uses
            ' 7/8 and Eurocode uses 21/22.
            PrmCartella.AggiungiParBoolean(7, "(NTC only) Walls free to translate or rotate, only for ka: shift seismic forces at mid-height [NTC08 7.11.6.2.1]", False)
        Else
            PrmCartella.AggiungiParBoolean(7, "(solo NTC) Muri liberi di traslare o di ruotare al piede, solo per ka: sposta spinte sismiche a metà altezza [NTC08 7.11.6.2.1]", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(8, "(NTC only) Fixed walls (no translation), only for ka: shift seismic forces at mid-height [NTC08 7.11.6.2.1]", True)
        Else
            PrmCartella.AggiungiParBoolean(8, "(solo NTC) Muri non in grado di subire spostamenti, solo per ka: sposta spinte sismiche a metà altezza [NTC08 7.11.6.2.1]", True)
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(21, "(EC only) Walls free to translate or rotate, only for ka: shift seismic forces at mid-height [EN1998-5 7.3.2.3(5)P]", False)
        Else
            PrmCartella.AggiungiParBoolean(21, "(solo EC) Muri liberi di traslare o di ruotare al piede, solo per ka: sposta spinte sismiche a metà altezza [EN1998-5 7.3.2.3(5)P]", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(22, "(EC only) Fixed walls (no translation), only for ka: shift seismic forces at mid-height [EN1998-5 7.3.2.3(4)P]", True)
        Else
            PrmCartella.AggiungiParBoolean(22, "(solo EC) Muri non in grado di subire spostamenti, solo per ka: sposta spinte sismiche a metà altezza [EN1998-5 7.3.2.3(4)P]", True)
        End If

        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Inertia options: the contribution of loads on the wall (15) is off, and the wall's
            ' own weight (16) is on.
            PrmCartella.AggiungiParBoolean(15, "Add the inertial force due to loads applied onto the wall to seismic actions (vertical component only)", False)
        Else
            PrmCartella.AggiungiParBoolean(15, "Aggiungi le forze d'inerzia dovute alla componente verticale dei carichi sulla struttura alle azioni sismiche", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParBoolean(16, "Add wall's weight inertial force to seismic actions", True)
        Else
            PrmCartella.AggiungiParBoolean(16, "Aggiungi l'inerzia del muro alle azioni sismiche", True)
        End If
        '----
        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Computation, the last top-level branch. Both languages name its first folder FEM, so
            ' only the branch name differs between them.
            PrmRamo = PrmParametri.AggiungiRamo("Computation")
            PrmCartella = PrmRamo.AggiungiCartella("FEM")
        Else
            PrmRamo = PrmParametri.AggiungiRamo("Calcolo")
            PrmCartella = PrmRamo.AggiungiCartella("FEM")
        End If
        '----
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Node spacing entries with a trailing bound of 1: stem default 20 and footing default
            ' 10, identifiers 20 and 21.
            PrmCartella.AggiungiParDoubleConvalidaMin(20, "Maximum spacing between nodes, stem", Dimensione.NESSUNA, 20, 1)
        Else
            PrmCartella.AggiungiParDoubleConvalidaMin(20, "Passo massimo dei nodi, in elevazione", Dimensione.NESSUNA, 20, 1)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella.AggiungiParDoubleConvalidaMin(21, "Maximum spacing between nodes, footing", Dimensione.NESSUNA, 10, 1)
        Else
            PrmCartella.AggiungiParDoubleConvalidaMin(21, "Passo massimo dei nodi, in fondazione", Dimensione.NESSUNA, 10, 1)
        End If
        '----
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Boolean 28, the highest boolean identifier in the tree, defaults to True.
            PrmCartella.AggiungiParBoolean(28, "Rotate action's reference frame", True)
        Else
            PrmCartella.AggiungiParBoolean(28, "Ruota sistema di riferimento sollecitazioni", True)
        End If

        '------------------------------------------------------------------
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            PrmCartella = PrmRamo.AggiungiCartella("Pressures")
        Else
            PrmCartella = PrmRamo.AggiungiCartella("Spinte")
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Pressures folder: boolean 11 defaults to False.
            PrmCartella.AggiungiParBoolean(11, "Override negative horizontal pressures.", False)
        Else
            PrmCartella.AggiungiParBoolean(11, "Annulla pressioni orizzontali negative.", False)
        End If
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Choice 5 with default index 1 selects the second option, the one accounting for
            ' average pitch. It is the last parameter added before the finished root is returned.
            PrmCartella.AggiungiParIndiceStringa(5, "k0 method", New String() {"Simple", "Account for average pitch"}, 1)
        Else
            PrmCartella.AggiungiParIndiceStringa(5, "Metodo k0", New String() {"Semplice", "Considera inclinazione media"}, 1)
        End If
        '------------------------------------------------------------------
        Return PrmParametri
    End Function
#End Region


End Module
End Namespace
