' The module keeps a fire-load calculation in module-level fields: tables of default combustible
' materials, a list of the combustibles in a compartment, and the compartment's area band, risk
' class and protection measures. Main builds the shared program descriptor and runs the main form.
' CalcolaCaricoNominale turns the combustible list into ci_carnom, and CalcolaCaricoProgetto
' scales that into ci_carpro. CreaRelazione prints both stored results into a report, so the two
' calculations must run first for the report's figures to agree. Paired save and open routines
' write and read the material tables, and separately the whole compartment state, as named,
' indexed values.
Imports MideVan

Module Module1

	''' <summary>
	''' Shared program descriptor created first in Main. Later routines read its title, file name,
	''' custom directory, ini prefix and release, so none of them can run before Main has assigned
	''' it.
	''' </summary>
	Friend g_dp As EstDatiProgramma

	Sub Main()
		
		' Dati programma
		Dim tl() As MideVan03.Chiave.IndiceModulo = {MideVan03.Chiave.IndiceModulo.ISFuoco}
		' Built before the start-up check because AvvioProgramma is a member of this object. The
		' string and number arguments are passed as they stand, and their meaning lies in
		' EstDatiProgramma.
		g_dp = New EstDatiProgramma("", Est.LivelloProtezione.Demo, "IS CarInc", "ci", "inc", "15", tl, "0001", Nothing, Nothing, Nothing, Nothing)
		' When the start-up check returns False, Main returns at once: visual styles are not
		' enabled, no form is created and the message loop never starts.
		If Not g_dp.AvvioProgramma Then Exit Sub
		' Visual styles are enabled before the main form is constructed below, because controls
		' take their rendering mode when they are created.
		Application.EnableVisualStyles()
		Application.DoEvents()
		' Apri programma
		Dim app_principale As New Principale
		' An exception escaping the message loop is caught and shown here before Main returns and
		' the process ends.
		Try
			Application.Run(app_principale)
		Catch ex As Exception
			' The full exception text, stack trace included, is shown under the program title held
			' by g_dp, so g_dp must still be valid when the loop fails.
			MessageBox.Show(ex.ToString(), g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub
	
	' Caricamento dati di default ------------------------------------------------------- DEFAULT
	Sub MaterialiDiDefault()
		' Caricamento 
		mt1_nrocat = 9
		' Category names use indexes 0 to 8, matching the count of 9 set just above. mt1_PunCat
		' stores these same indexes to tie each material to its category, so inserting or
		' reordering a category here means renumbering every mt1_PunCat value below.
		mt1_descat(0) = "Mobilio"
		mt1_descat(1) = "Mat.costruzione"
		mt1_descat(2) = "Mat.plastiche"
		mt1_descat(3) = "Mat.cartacei"
		mt1_descat(4) = "Mat.tessili"
		mt1_descat(5) = "Mat.combustibili"
		mt1_descat(6) = "Alimentari"
		mt1_descat(7) = "Liquidi"
		mt1_descat(8) = "Altri"
		
		' Materiali
		mt1_nromat = 188
		' Materials occupy indexes 0 to 187, matching mt1_nromat = 188. Each index is shared by
		' three parallel arrays: mt1_desmat for the name, mt1_potmat for the value and mt1_PunCat
		' for the category, so all three must be set for every index the count covers.
		mt1_desmat(0) = "Armadio 1 anta vuoto"
		mt1_desmat(1) = "Armadio 2 ante vuoto"
		mt1_desmat(2) = "Armadio 3 ante vuoto"
		mt1_desmat(3) = "Armadio 4 ante vuoto"
		mt1_desmat(4) = "Armadio a 2 ante con abiti"
		mt1_desmat(5) = "Armadio a 3 ante con abiti"
		mt1_desmat(6) = "Armadio a 4 ante con abiti"
		mt1_desmat(7) = "Armadio classificatore con contenuto"
		mt1_desmat(8) = "Armadio per disegni con contenuto"
		mt1_desmat(9) = "Armadio svedese a rastrelliere"
		mt1_desmat(10) = "Banco da falegname"
		mt1_desmat(11) = "Banco da lavoro con piedi metallici"
		mt1_desmat(12) = "Banco da lavoro in legno"
		mt1_desmat(13) = "Cassettone"
		mt1_desmat(14) = "Comodino da notte"
		mt1_desmat(15) = "Credenza da cucina"
		mt1_desmat(16) = "Credenza per alimenti"
		mt1_desmat(17) = "Divano"
		mt1_desmat(18) = "Lampada da 18 W"
		mt1_desmat(19) = "Lampada da 36 W"
		mt1_desmat(20) = "Lampada da 60 W"
		mt1_desmat(21) = "Lampade, 2 da 36 W"
		mt1_desmat(22) = "Letto"
		mt1_desmat(23) = "Pianoforte"
		mt1_desmat(24) = "Poltrone"
		mt1_desmat(25) = "Radio"
		mt1_desmat(26) = "Scrivania a 1 cassettiera"
		mt1_desmat(27) = "Scrivania a 2 cassettiere"
		mt1_desmat(28) = "Sedia da cucina"
		mt1_desmat(29) = "Sedia non imbottita"
		mt1_desmat(30) = "Tavolino"
		mt1_desmat(31) = "Tavolo allungabile"
		mt1_desmat(32) = "Tavolo con piedi metallici"
		mt1_desmat(33) = "Tavolo in legno"
		mt1_desmat(34) = "Tavolo medio"
		mt1_desmat(35) = "Televisore"
		mt1_desmat(36) = "Porta di legno"
		mt1_desmat(37) = "Sedia metallica imbottita"
		mt1_desmat(38) = "Cavo elettrico isolato no guiana"
		mt1_desmat(39) = "Cavo elettrico isolato con guiana"
		' These first 40 values are far larger than those of the bulk materials that follow,
		' ranging from 4 up to 3350. GeneraDatiEsempio reuses some of them as heating values: 70
		' for chairs as in entry 29, and 430 for tables as in entry 33.
		mt1_potmat(0) = 670
		mt1_potmat(1) = 1340
		mt1_potmat(2) = 2010
		mt1_potmat(3) = 2680
		mt1_potmat(4) = 1680
		mt1_potmat(5) = 2500
		mt1_potmat(6) = 3350
		mt1_potmat(7) = 2000
		mt1_potmat(8) = 1500
		mt1_potmat(9) = 500
		mt1_potmat(10) = 840
		mt1_potmat(11) = 520
		mt1_potmat(12) = 1600
		mt1_potmat(13) = 1000
		mt1_potmat(14) = 170
		mt1_potmat(15) = 1170
		mt1_potmat(16) = 700
		mt1_potmat(17) = 840
		mt1_potmat(18) = 50
		mt1_potmat(19) = 70
		mt1_potmat(20) = 90
		mt1_potmat(21) = 120
		mt1_potmat(22) = 1100
		mt1_potmat(23) = 2850
		mt1_potmat(24) = 335
		mt1_potmat(25) = 75
		mt1_potmat(26) = 1170
		mt1_potmat(27) = 2180
		mt1_potmat(28) = 80
		mt1_potmat(29) = 70
		mt1_potmat(30) = 250
		mt1_potmat(31) = 590
		mt1_potmat(32) = 250
		mt1_potmat(33) = 430
		mt1_potmat(34) = 480
		mt1_potmat(35) = 300
		mt1_potmat(36) = 370
		mt1_potmat(37) = 90
		mt1_potmat(38) = 14
		mt1_potmat(39) = 4
		' Mobilio
		mt1_PunCat(0) = 0
		' Category 0 is written entry by entry rather than with a loop. For a fresh Integer array
		' this matches the default zero, but it also overwrites any category FileApriCombustibili
		' stored at these indexes before this routine runs.
		mt1_PunCat(1) = 0
		mt1_PunCat(2) = 0
		mt1_PunCat(3) = 0
		mt1_PunCat(4) = 0
		mt1_PunCat(5) = 0
		mt1_PunCat(6) = 0
		mt1_PunCat(7) = 0
		mt1_PunCat(8) = 0
		mt1_PunCat(9) = 0
		mt1_PunCat(10) = 0
		mt1_PunCat(11) = 0
		mt1_PunCat(12) = 0
		mt1_PunCat(13) = 0
		mt1_PunCat(14) = 0
		mt1_PunCat(15) = 0
		mt1_PunCat(16) = 0
		mt1_PunCat(17) = 0
		mt1_PunCat(18) = 0
		mt1_PunCat(19) = 0
		mt1_PunCat(20) = 0
		mt1_PunCat(21) = 0
		mt1_PunCat(22) = 0
		mt1_PunCat(23) = 0
		mt1_PunCat(24) = 0
		mt1_PunCat(25) = 0
		mt1_PunCat(26) = 0
		mt1_PunCat(27) = 0
		mt1_PunCat(28) = 0
		mt1_PunCat(29) = 0
		mt1_PunCat(30) = 0
		mt1_PunCat(31) = 0
		mt1_PunCat(32) = 0
		mt1_PunCat(33) = 0
		mt1_PunCat(34) = 0
		mt1_PunCat(35) = 0
		mt1_PunCat(36) = 0
		mt1_PunCat(37) = 0
		mt1_PunCat(38) = 0
		mt1_PunCat(39) = 0
		' Materiali Cat.2
		mt1_desmat(40) = "Alluminio"
		' The second block starts at index 40, right after the furniture block, and ends at 60.
		' The loop below marks exactly this range with category 1.
		mt1_desmat(41) = "Asfalto"
		mt1_desmat(42) = "Bitume o catrame"
		mt1_desmat(43) = "Canna di bambù"
		mt1_desmat(44) = "Cocco in fibra"
		mt1_desmat(45) = "Legno conifere"
		mt1_desmat(46) = "Legno betulla"
		mt1_desmat(47) = "Legno esotico duro"
		mt1_desmat(48) = "Legno ordinario"
		mt1_desmat(49) = "Legno truccioli compressi"
		mt1_desmat(50) = "Legno pannelli in trucioli"
		mt1_desmat(51) = "Legno quercia"
		mt1_desmat(52) = "Linoleum"
		mt1_desmat(53) = "Materiale sintetico"
		mt1_desmat(54) = "Resine siliconiche"
		mt1_desmat(55) = "Resine epossidiche"
		mt1_desmat(56) = "Resine fenoliche"
		mt1_desmat(57) = "Resine poliuretaniche"
		mt1_desmat(58) = "Solfuro di carbonio"
		mt1_desmat(59) = "Sughero"
		mt1_desmat(60) = "Vetro"
		' Two entries in this block carry a value of 0, so a combustible given one of these values
		' would add nothing to the nominal-load sum.
		mt1_potmat(40) = 0		'"Alluminio"
		mt1_potmat(41) = 38		'"Asfalto"
		mt1_potmat(42) = 38		'"Bitume o catrame"
		mt1_potmat(43) = 17		'"Canna di bambù"
		mt1_potmat(44) = 26		'"Cocco in fibra"
		mt1_potmat(45) = 17		'"Legno conifere"
		mt1_potmat(46) = 19		'"Legno betulla"
		mt1_potmat(47) = 17		'"Legno esotico duro"
		mt1_potmat(48) = 17		'"Legno ordinario"
		mt1_potmat(49) = 17		'"Legno truccioli compressi"
		mt1_potmat(50) = 17		'"Legno pannelli in trucioli"
		mt1_potmat(51) = 17		'"Legno quercia"
		mt1_potmat(52) = 21		'"Linoleum"
		mt1_potmat(53) = 17		'"Materiale sintetico"
		mt1_potmat(54) = 15		'"Resine siliconiche"
		mt1_potmat(55) = 29		'"Resine epossidiche"
		mt1_potmat(56) = 26		'"Resine fenoliche"
		mt1_potmat(57) = 36		'"Resine poliuretaniche"
		mt1_potmat(58) = 13		'"Solfuro di carbonio"
		mt1_potmat(59) = 17		'"Sughero"
		mt1_potmat(60) = 0		'"Vetro"
		' Loop bounds must follow the first and last index of the block above. A material appended
		' to a block without widening its loop keeps whatever category the array already held.
		For i As Integer = 40 To 60
			mt1_PunCat(i) = 1
		Next
		' Materiali Cat.3
		mt1_desmat(61) = "ABS"
		mt1_desmat(62) = "Acetato di cellulosa"
		mt1_desmat(63) = "Celluloide"
		mt1_desmat(64) = "Poliammidi"
		mt1_desmat(65) = "Policarbonati"
		mt1_desmat(66) = "Poliesteri stiroli"
		mt1_desmat(67) = "Poliesteri schiuma"
		mt1_desmat(68) = "Poliesteri senza fibre"
		mt1_desmat(69) = "Poliesteri con 30% fibre"
		mt1_desmat(70) = "Polietilene"
		mt1_desmat(71) = "Polimetacrilato di metile"
		mt1_desmat(72) = "Polipropilene"
		mt1_desmat(73) = "Polisterene"
		mt1_desmat(74) = "Politetrafuoretilene"
		mt1_desmat(75) = "Poliueratano"
		mt1_desmat(76) = "Polivinile"
		mt1_desmat(77) = "PVC"
		' Values are listed in the same order as the names above, each repeating its name in a
		' trailing comment, so an index mismatch between the two lists can be spotted by comparing
		' them.
		mt1_potmat(61) = 38   ' "ABS"
		mt1_potmat(62) = 23   ' "Acetato di cellulosa"
		mt1_potmat(63) = 19   ' "Celluloide"
		mt1_potmat(64) = 30   ' "Poliammidi"
		mt1_potmat(65) = 30   ' "Policarbonati"
		mt1_potmat(66) = 42   ' "Poliesteri stiroli"
		mt1_potmat(67) = 42   ' "Poliesteri schiuma"
		mt1_potmat(68) = 26   ' "Poliesteri senza fibre"
		mt1_potmat(69) = 18   ' "Poliesteri con 30% fibre"
		mt1_potmat(70) = 42   ' "Polietilene"
		mt1_potmat(71) = 26   ' "Polimetacrilato di metile"
		mt1_potmat(72) = 46   ' "Polipropilene"
		mt1_potmat(73) = 42   ' "Polisterene"
		mt1_potmat(74) = 4    ' "Politetrafuoretilene"
		mt1_potmat(75) = 26   ' "Poliueratano"
		mt1_potmat(76) = 21   ' "Polivinile"
		mt1_potmat(77) = 17   ' "PVC"
		For i As Integer = 61 To 77
			mt1_PunCat(i) = 2
		Next
		' Materiali Cat.4
		mt1_desmat(78) = "Carta alla rinfusa"
		mt1_desmat(79) = "Carta in pacchi"
		mt1_desmat(80) = "Cartone"
		mt1_desmat(81) = "Cartone bitumato"
		mt1_desmat(82) = "Cartone bitumato non sabbiato"
		mt1_desmat(83) = "Cartone impregnato per tetti"
		mt1_desmat(84) = "Cartone ondulato"
		mt1_desmat(85) = "Libri e fascicoli"
		mt1_potmat(78) = 17   ' "Carta alla rinfusa"
		mt1_potmat(79) = 17   ' "Carta in pacchi"
		mt1_potmat(80) = 17   ' "Cartone"
		mt1_potmat(81) = 17   ' "Cartone bitumato"
		mt1_potmat(82) = 21   ' "Cartone bitumato non sabbiato"
		mt1_potmat(83) = 21   ' "Cartone impregnato per tetti"
		mt1_potmat(84) = 17   ' "Cartone ondulato"
		mt1_potmat(85) = 17   ' "Libri e fascicoli"
		' Paper and cardboard, indexes 78 to 85, are category 3.
		For i As Integer = 78 To 85
			mt1_PunCat(i) = 3
		Next
		' Materiali Cat.5
		mt1_desmat(86) = "Abiti"
		mt1_desmat(87) = "Cotone"
		mt1_desmat(88) = "Cuoio"
		mt1_desmat(89) = "Fibre naturali"
		mt1_desmat(90) = "Lana"
		mt1_desmat(91) = "Lino"
		mt1_desmat(92) = "Rafia"
		mt1_desmat(93) = "Rayon"
		mt1_desmat(94) = "Seta artificiale"
		mt1_desmat(95) = "Seta naturale"
		mt1_desmat(96) = "Stracci"
		mt1_potmat(86) = 19  ' "Abiti"
		mt1_potmat(87) = 17   ' "Cotone"
		mt1_potmat(88) = 21   ' "Cuoio"
		mt1_potmat(89) = 17   ' "Fibre naturali"
		mt1_potmat(90) = 21   ' "Lana"
		mt1_potmat(91) = 17   ' "Lino"
		mt1_potmat(92) = 17   ' "Rafia"
		mt1_potmat(93) = 17   ' "Rayon"
		mt1_potmat(94) = 17   ' "Seta artificiale"
		mt1_potmat(95) = 21   ' "Seta naturale"
		mt1_potmat(96) = 17   ' "Stracci"
		' Textiles, indexes 86 to 96, are category 4.
		For i As Integer = 86 To 96
			mt1_PunCat(i) = 4
		Next
		' Materiali Cat.6
		mt1_desmat(97) = "Benzina"
		mt1_desmat(98) = "Carbone antracite"
		mt1_desmat(99) = "Carbone coke"
		mt1_desmat(100) = "Carbone da legna"
		mt1_desmat(101) = "Carbone fossile"
		mt1_desmat(102) = "Carbone fossile in ovuli"
		mt1_desmat(103) = "Carbone fossile in mattonelle"
		mt1_desmat(104) = "Coke metallurgico"
		mt1_desmat(105) = "Gas naturale"
		mt1_desmat(106) = "Gasolio"
		mt1_desmat(107) = "Legno da ardere"
		mt1_desmat(108) = "Metano"
		mt1_desmat(109) = "Olio combustibile"
		mt1_desmat(110) = "Paraffina"
		mt1_desmat(111) = "Polvere da caccia"
		mt1_desmat(112) = "Polvere da mina"
		mt1_potmat(97) = 46    ' "Benzina"
		mt1_potmat(98) = 34   ' "Carbone antracite"
		mt1_potmat(99) = 30   ' "Carbone coke"
		mt1_potmat(100) = 30   ' "Carbone da legna"
		mt1_potmat(101) = 34    ' "Carbone fossile"
		mt1_potmat(102) = 33   ' "Carbone fossile in ovuli"
		mt1_potmat(103) = 34   ' "Carbone fossile in mattonelle"
		mt1_potmat(104) = 34   ' "Coke metallurgico"
		mt1_potmat(105) = 35   ' "Gas naturale"
		mt1_potmat(106) = 44   ' "Gasolio"
		mt1_potmat(107) = 17   ' "Legno da ardere"
		mt1_potmat(108) = 39   ' "Metano"
		mt1_potmat(109) = 41   ' "Olio combustibile"
		mt1_potmat(110) = 42   ' "Paraffina"
		mt1_potmat(111) = 3    ' "Polvere da caccia"
		mt1_potmat(112) = 4   ' "Polvere da mina"
		' Fuels, indexes 97 to 112, are category 5.
		For i As Integer = 97 To 112
			mt1_PunCat(i) = 5
		Next
		' Materiali Cat.7
		mt1_desmat(113) = "Alimntari scatolati"
		mt1_desmat(114) = "Amido"
		mt1_desmat(115) = "Biscotti"
		mt1_desmat(116) = "Burro"
		mt1_desmat(117) = "Cacao in polvere"
		mt1_desmat(118) = "Caffè"
		mt1_desmat(119) = "Caffeina"
		mt1_desmat(120) = "Carne essiccata"
		mt1_desmat(121) = "Cereali"
		mt1_desmat(122) = "Cioccolata"
		mt1_desmat(123) = "Farina"
		mt1_desmat(124) = "Formaggi"
		mt1_desmat(125) = "Formaggio grasso"
		mt1_desmat(126) = "Frutta secca"
		mt1_desmat(127) = "Grano"
		mt1_desmat(128) = "Grassi"
		mt1_desmat(129) = "Grissini"
		mt1_desmat(130) = "Lardo e strutto"
		mt1_desmat(131) = "Latte in polvere"
		mt1_desmat(132) = "Legumi freschi"
		mt1_desmat(133) = "Legumi secchi"
		mt1_desmat(134) = "Mais"
		mt1_desmat(135) = "Malto"
		mt1_desmat(136) = "Malto estratto"
		mt1_desmat(137) = "Mandorle"
		mt1_desmat(138) = "Nocciole"
		mt1_desmat(139) = "Noci di cocco essiccate"
		mt1_desmat(140) = "Pane"
		mt1_desmat(141) = "Pasta"
		mt1_desmat(142) = "Pesce essiccato"
		mt1_desmat(143) = "Proteine di legumi"
		mt1_desmat(144) = "Riso"
		mt1_desmat(145) = "Thè"
		mt1_desmat(146) = "Uova"
		mt1_desmat(147) = "Zucchero"
		mt1_potmat(113) = 10  ' "Alimntari scatolati"
		mt1_potmat(114) = 17  ' "Amido"
		mt1_potmat(115) = 15  ' "Biscotti"
		mt1_potmat(116) = 38  ' "Burro"
		mt1_potmat(117) = 19  ' "Cacao in polvere"
		mt1_potmat(118) = 17  ' "Caffè"
		mt1_potmat(119) = 21  ' "Caffeina"
		mt1_potmat(120) = 26  ' "Carne essiccata"
		mt1_potmat(121) = 17  ' "Cereali"
		mt1_potmat(122) = 26  ' "Cioccolata"
		mt1_potmat(123) = 17  ' "Farina"
		mt1_potmat(124) = 12  ' "Formaggi"
		mt1_potmat(125) = 17  ' "Formaggio grasso"
		mt1_potmat(126) = 13  ' "Frutta secca"
		mt1_potmat(127) = 17  ' "Grano"
		mt1_potmat(128) = 42  ' "Grassi"
		mt1_potmat(129) = 18  ' "Grissini"
		mt1_potmat(130) = 38  ' "Lardo e strutto"
		mt1_potmat(131) = 20  ' "Latte in polvere"
		mt1_potmat(132) = 6   ' "Legumi freschi"
		mt1_potmat(133) = 14  ' "Legumi secchi"
		mt1_potmat(134) = 26  ' "Mais"
		mt1_potmat(135) = 17   ' "Malto"
		mt1_potmat(136) = 13   ' "Malto estratto"
		mt1_potmat(137) = 17   ' "Mandorle"
		mt1_potmat(138) = 13   ' "Nocciole"
		mt1_potmat(139) = 21   ' "Noci di cocco essiccate"
		mt1_potmat(140) = 12   ' "Pane"
		mt1_potmat(141) = 15   ' "Pasta"
		mt1_potmat(142) = 13   ' "Pesce essiccato"
		mt1_potmat(143) = 23   ' "Proteine di legumi"
		mt1_potmat(144) = 15   ' "Riso"
		mt1_potmat(145) = 17   ' "Thè"
		mt1_potmat(146) = 21  ' "Uova"
		mt1_potmat(147) = 17  ' "Zucchero"
		' Food, indexes 113 to 147, are category 6; this is the largest block, with 35 entries.
		For i As Integer = 113 To 147
			mt1_PunCat(i) = 6
		Next
		' Materiali Cat.8
		mt1_desmat(148) = "Acetaldeide"
		mt1_desmat(149) = "Acetilene"
		mt1_desmat(150) = "Acetone"
		mt1_desmat(151) = "Acqua ragia"
		mt1_desmat(152) = "Alcool butilico"
		mt1_desmat(153) = "Alcool etilico"
		mt1_desmat(154) = "Alcool metilico"
		mt1_desmat(155) = "Mazout"
		mt1_desmat(156) = "Metanolo"
		mt1_desmat(157) = "Petrolio"
		mt1_desmat(158) = "Spirito di vino"
		mt1_potmat(148) = 25   ' "Acetaldeide"
		mt1_potmat(149) = 17   ' "Acetilene"
		mt1_potmat(150) = 34   ' "Acetone"
		mt1_potmat(151) = 42   ' "Acqua ragia"
		mt1_potmat(152) = 34   ' "Alcool butilico"
		mt1_potmat(153) = 25   ' "Alcool etilico"
		mt1_potmat(154) = 21   ' "Alcool metilico"
		mt1_potmat(155) = 46   ' "Mazout"
		mt1_potmat(156) = 21   ' "Metanolo"
		mt1_potmat(157) = 34   ' "Petrolio"
		mt1_potmat(158) = 34   ' "Spirito di vino"
		' Liquids, indexes 148 to 158, are category 7.
		For i As Integer = 148 To 158
			mt1_PunCat(i) = 7
		Next
		' Materiali Cat.9
		mt1_desmat(159) = "Grasso di balena"
		' This name repeats the one at index 98 with the same value, 34, but under category 8, so
		' a lookup by name can find two entries.
		mt1_desmat(160) = "Carbone antracite"
		mt1_desmat(161) = "Cellulosa"
		mt1_desmat(162) = "Concimi (solfati e nitrati)"
		mt1_desmat(163) = "Concimi (ritagli di corna)"
		mt1_desmat(164) = "Concimi (urea)"
		mt1_desmat(165) = "Fieno"
		mt1_desmat(166) = "Fosforo"
		mt1_desmat(167) = "Gomma (caoutchouc)"
		mt1_desmat(168) = "Gomma (guttaperga)"
		mt1_desmat(169) = "Gomma (in lastre)"
		mt1_desmat(170) = "Gomma (pneumatici)"
		mt1_desmat(171) = "Immondizie"
		mt1_desmat(172) = "Lignite"
		mt1_desmat(173) = "Magnesio"
		mt1_desmat(174) = "Paglia"
		mt1_desmat(175) = "Paglia di legno"
		mt1_desmat(176) = "Tabacco"
		mt1_desmat(177) = "Torba"
		mt1_desmat(178) = "Torba in cascami"
		mt1_desmat(179) = "Torba lettiera"
		mt1_desmat(180) = "Autovettura media"
		mt1_desmat(181) = "Barili in legno vuoti"
		mt1_desmat(182) = "Barili di materiale sintetico vuoti"
		mt1_desmat(183) = "Computer"
		mt1_desmat(184) = "Quadro elettrico in resina"
		mt1_desmat(185) = "Rifiuti urbani"
		mt1_desmat(186) = "Zolfo"
		mt1_desmat(187) = "Xilolo"
		mt1_potmat(159) = 42   ' "Grasso di balena"
		mt1_potmat(160) = 34   ' "Carbone antracite"
		mt1_potmat(161) = 17   ' "Cellulosa"
		mt1_potmat(162) = 2   ' "Concimi (solfati e nitrati)"
		mt1_potmat(163) = 17  ' "Concimi (ritagli di corna)"
		mt1_potmat(164) = 9   ' "Concimi (urea)"
		mt1_potmat(165) = 17   ' "Fieno"
		mt1_potmat(166) = 26    ' "Fosforo"
		mt1_potmat(167) = 42   ' "Gomma (caoutchouc)"
		mt1_potmat(168) = 47   ' "Gomma (guttaperga)"
		mt1_potmat(169) = 42   ' "Gomma (in lastre)"
		mt1_potmat(170) = 42   ' "Gomma (pneumatici)"
		mt1_potmat(171) = 9    ' "Immondizie"
		mt1_potmat(172) = 21   ' "Lignite"
		mt1_potmat(173) = 26    ' "Magnesio"
		mt1_potmat(174) = 17    ' "Paglia"
		mt1_potmat(175) = 16   ' "Paglia di legno"
		mt1_potmat(176) = 17   ' "Tabacco"
		mt1_potmat(177) = 26    ' "Torba"
		mt1_potmat(178) = 17    ' "Torba in cascami"
		mt1_potmat(179) = 15   ' "Torba lettiera"
		' Entries 180 to 185 carry values of the same size as the per-object furniture entries.
		' The 168 stored for "Computer" is the heating value GeneraDatiEsempio gives its computer
		' entry.
		mt1_potmat(180) = 5000   ' "Autovettura media"
		mt1_potmat(181) = 640   ' "Barili in legno vuoti"
		mt1_potmat(182) = 840   ' "Barili di materiale sintetico vuoti"
		mt1_potmat(183) = 168   ' "Computer"
		mt1_potmat(184) = 300   ' "Quadro elettrico in resina"
		mt1_potmat(185) = 25    ' "Rifiuti urbani"
		mt1_potmat(186) = 9    ' "Zolfo"
		mt1_potmat(187) = 42   ' "Xilolo"
		' The last block ends at 187, the final index covered by mt1_nromat = 188. A material
		' added beyond it also needs that count raised, or FileSalvaCombustibili will not write
		' it.
		For i As Integer = 159 To 187
			mt1_PunCat(i) = 8
		Next
	End Sub
	''' <summary>
	''' CreaRelazione writes a results paragraph for livello1 to livello5 and nothing for nessuno.
	''' livello3 is the only level whose text depends on ci_carpro.
	''' </summary>
	Enum Livello
		nessuno
		livello1
		livello2
		livello3
		livello4
		livello5
	End Enum
	
	''' <summary>
	''' In this module ClasseREI values are only stored in and restored from ci_resist; no
	''' calculation or report text reads them.
	''' </summary>
	Enum ClasseREI
		REI000
		REI015
		REI020
		REI030
		REI045
		REI060
		REI090
		REI120
		REI180
		REI240
	End Enum
	
	' Dichiarazioni materiali ------------------------------------------------- DICHIARAZIONI
	Enum Superficie
		''' <summary>
		''' tipo1 to tipo6 select d_q1 = 1.0, 1.2, 1.4, 1.6, 1.8 and 2.0 in both
		''' CalcolaCaricoProgetto and CreaRelazione. The report describes them as area bands from
		''' under 500 to over 10000 square metres. nessuno stops the design-load calculation.
		''' </summary>
		nessuno
		tipo1
		tipo2
		tipo3
		tipo4
		tipo5
		tipo6
	End Enum
	
	Enum Classi
		''' <summary>
		''' classe1, classe2 and classe3 select d_q2 = 0.8, 1.0 and 1.2, which the report describes
		''' as low, moderate and high ignition risk. nessuno stops the design-load calculation and
		''' leaves the report paragraph without a value.
		''' </summary>
		nessuno
		classe1
		classe2
		classe3
	End Enum
	
	'------------------------------------------------------------------- COSTANTI
	Public Const DIMCOM As Integer = 200
	''' <summary>
	''' VB array declarations give upper indexes. DIMCOM therefore yields 201 combustible slots (0
	''' to 200), DIM001 51 category slots and DIM002 1001 material slots. Callers must keep
	''' com_ncombu at or below 201, since AggiungiCombustibile does not compare it with DIMCOM.
	''' </summary>
	Public Const DIM001 As Integer = 50
	Public Const DIM002 As Integer = 1000
	
	''' <summary>
	''' The area band and risk class pick d_q1 and d_q2. Each True flag from ci_estinz to ci_socvvf
	''' multiplies the protection factor. ci_estinz_acqua and ci_idrica_inter only matter when their
	''' parent flag is True.
	''' </summary>
	Public ci_supcom As Superficie
	Public ci_classe As Classi
	Public ci_estinz As Boolean
	Public ci_estinz_acqua As Boolean
	Public ci_evacua As Boolean
	Public ci_rivela As Boolean
	Public ci_squadr As Boolean
	Public ci_idrica As Boolean
	Public ci_idrica_inter As Boolean
	Public ci_percor As Boolean
	Public ci_socvvf As Boolean
	''' <summary>
	''' When True, ci_nessun resets the protection factor to 1 after every other flag has been
	''' applied, so it overrides them all.
	''' </summary>
	Public ci_nessun As Boolean
	''' <summary>
	''' cn_calces is only reset by GeneraDatiEsempio and saved and restored with the file; no
	''' calculation here reads it.
	''' </summary>
	Public cn_calces As Boolean
	''' <summary>
	''' cn_deltan is the value printed as the third coefficient in the report's product line.
	''' CalcolaCaricoProgetto uses its own local factor and does not write this field.
	''' </summary>
	Public cn_deltan As Double
	
	' MATERIALI COMBUSTIBILI
	Public mt1_descat(DIM001) As String
	''' <summary>
	''' Material tables, valid from 0 to mt1_nromat - 1 and mt1_nrocat - 1, filled by
	''' MaterialiDiDefault or FileApriCombustibili.
	''' </summary>
	Public mt1_desmat(DIM002) As String
	Public mt1_potmat(DIM002) As Double
	Public mt1_PunCat(DIM002) As Integer
	Public mt1_nrocat As Integer
	Public mt1_nromat As Integer
	' COMBUSTIBILI
	Public com_ncombu As Integer
	''' <summary>
	''' The combustible list is six parallel arrays: index i across all of them is one entry, and
	''' only indexes below com_ncombu count. Add and delete shift all six together, so a new
	''' per-entry field must go into both shift loops as well as into save and open.
	''' </summary>
	Public com_cnome(DIMCOM) As String
	Public com_cnumog(DIMCOM) As Integer
	Public com_cmassa(DIMCOM) As Double
	Public com_cpoter(DIMCOM) As Double
	Public com_cparte(DIMCOM) As Double
	Public com_climit(DIMCOM) As Double
	''' <summary>
	''' com_cselez is saved and restored but no calculation in this module reads it.
	''' </summary>
	Public com_cselez As Integer
	''' <summary>
	''' com_supcom is the gross area that divides the nominal load. A value of 0 makes the Double
	''' division yield infinity or NaN instead of raising an error.
	''' </summary>
	Public com_supcom As Double
	
	''' <summary>
	''' ci_carnom is set by CalcolaCaricoNominale and ci_carpro by CalcolaCaricoProgetto. Both are
	''' also saved and restored, so after FileApriTutto they hold the stored numbers until
	''' recalculated.
	''' </summary>
	Public ci_carnom As Double
	Public ci_carpro As Double
	Public ci_livell As Livello
	Public ci_resist As ClasseREI
	
	''' <summary>
	''' Inserts a combustible at position ind and moves entries ind onward up one place. For ind
	''' above 0 the new entry copies every value of the entry before it, named "Combustibile"
	''' followed by ind + 1 with no space, because &amp; binds more loosely than +. At ind 0 it gets
	''' fixed starting name, mass, heating value and factors. Example: with 3 entries and ind 1, the
	''' count becomes 4, entry 3 takes entry 2, entry 2 takes entry 1, and entry 1 becomes a copy of
	''' entry 0 named "Combustibile2".
	''' </summary>
	Sub AggiungiCombustibile(ByVal ind As Integer)
		com_ncombu = com_ncombu + 1
		Dim i As Integer
		' Copying runs from the top slot downward, so each entry is moved before its own slot is
		' overwritten. An upward loop would copy entry ind into every slot above it.
		For i = com_ncombu - 1 To ind + 1 Step -1
			com_cnome(i) = com_cnome(i - 1)
			com_cnumog(i) = com_cnumog(i - 1)
			com_cmassa(i) = com_cmassa(i - 1)
			com_cpoter(i) = com_cpoter(i - 1)
			com_cparte(i) = com_cparte(i - 1)
			com_climit(i) = com_climit(i - 1)
		Next
		If ind > 0 Then
			com_cnome(ind) = "Combustibile" & ind + 1
			com_cnumog(ind) = com_cnumog(ind - 1)
			com_cmassa(ind) = com_cmassa(ind - 1)
			com_cpoter(ind) = com_cpoter(ind - 1)
			com_cparte(ind) = com_cparte(ind - 1)
			com_climit(ind) = com_climit(ind - 1)
		Else
			com_cnome(ind) = "Combustibile 0"
			com_cnumog(i) = 1
			com_cmassa(ind) = 10
			com_cpoter(ind) = 17
			com_cparte(ind) = 1
			com_climit(ind) = 1
		End If
	End Sub
	
	''' <summary>
	''' Removes entry ind by moving every later entry down one place. The old last slot keeps its
	''' values but falls outside the new count. Example: with 4 entries and ind 1, the count becomes
	''' 3 and entries 2 and 3 move to 1 and 2. Callers must pass 0 &lt;= ind &lt; com_ncombu, since
	''' neither bound is checked here.
	''' </summary>
	Sub EliminaCombustibile(ByVal ind As Integer)
		com_ncombu = com_ncombu - 1
		' The upper bound uses the already decremented count, so the last read, i + 1, is the old
		' last index and never beyond it.
		For i As Integer = ind To com_ncombu - 1
			com_cnome(i) = com_cnome(i + 1)
			com_cnumog(i) = com_cnumog(i + 1)
			com_cmassa(i) = com_cmassa(i + 1)
			com_cpoter(i) = com_cpoter(i + 1)
			com_cparte(i) = com_cparte(i + 1)
			com_climit(i) = com_climit(i + 1)
		Next
	End Sub
	
	''' <summary>
	''' Nominal load: the sum over entries of mass × heating value × participation × limitation ×
	''' number of objects, divided by com_supcom. With the GeneraDatiEsempio data the terms are 840,
	''' 1120, 6880 and 3400, a total of 12240; with com_supcom = 10, ci_carnom becomes 1224. With no
	''' entries the sum is 0, and so is the result for any non-zero area.
	''' </summary>
	Sub CalcolaCaricoNominale()
		Dim phi As Double = 0
		For i As Integer = 0 To com_ncombu - 1
			phi += (com_cmassa(i) * com_cpoter(i) * com_cparte(i) * com_climit(i) * com_cnumog(i))
		Next
		' The division is in Double, so a zero area stores infinity in ci_carnom, or NaN when the
		' sum is also zero, rather than throwing.
		Dim a As Double = com_supcom
		ci_carnom = phi / a
	End Sub
	
	''' <summary>
	''' Design load: ci_carpro = ci_carnom × d_q1 × d_q2 × d_n, so CalcolaCaricoNominale must run
	''' first. Example: tipo2 (1.2), classe2 (1.0), smoke evacuation (0.9) and detection (0.85) give
	''' d_n = 0.765; from ci_carnom 1224 that yields 1224 × 1.2 × 1.0 × 0.765 = 1123.632.
	''' </summary>
	Sub CalcolaCaricoProgetto()
		Dim d_q1 As Double
		' With area band nessuno the method returns before assigning anything, so ci_carpro keeps
		' its earlier value. GeneraDatiEsempio sets exactly this case.
		Select Case ci_supcom
			Case Superficie.nessuno
				Exit Sub
			Case Superficie.tipo1
				d_q1 = 1
			Case Superficie.tipo2
				d_q1 = 1.2
			Case Superficie.tipo3
				d_q1 = 1.4
			Case Superficie.tipo4
				d_q1 = 1.6
			Case Superficie.tipo5
				d_q1 = 1.8
			Case Superficie.tipo6
				d_q1 = 2.0
		End Select
		' A class of nessuno also returns without updating ci_carpro. Since this check comes after
		' the area check, either unset input is enough to skip the result.
		Dim d_q2 As Double
		If ci_classe = Classi.classe1 Then
			d_q2 = 0.8
		ElseIf ci_classe = Classi.classe2 Then
			d_q2 = 1
		ElseIf ci_classe = Classi.classe3 Then
			d_q2 = 1.2
		ElseIf ci_classe = Classi.nessuno Then
			Exit Sub
		End If
		' The factor starts at 1 and each active measure multiplies it, so the order of the checks
		' does not change the result. With every measure active and the water and internal options
		' chosen it is 0.6 × 0.9 × 0.85 × 0.9 × 0.9 × 0.9 × 0.9 ≈ 0.3011.
		Dim d_n As Double = 1
		If ci_estinz = True Then
			' Water-based extinguishing gives 0.6 and any other system 0.8; the ElseIf covers the
			' only other Boolean value.
			If ci_estinz_acqua = True Then
				d_n = d_n * 0.6
			ElseIf ci_estinz_acqua = False Then
				d_n = d_n * 0.8
			End If

		End If
		If ci_evacua = True Then
			d_n = d_n * 0.9
		End If
		If ci_rivela = True Then
			d_n = d_n * 0.85
		End If
		If ci_squadr = True Then
			d_n = d_n * 0.9
		End If
		' The internal-only network gives 0.9 and the internal-and-external network 0.8, matching
		' the wording CreaRelazione prints for the same flag.
		If ci_idrica = True Then
			If ci_idrica_inter = True Then
				d_n = d_n * 0.9
			ElseIf ci_idrica_inter = False Then
				d_n = d_n * 0.8
			End If
		End If
		If ci_percor = True Then
			d_n = d_n * 0.9
		End If
		If ci_socvvf = True Then
			d_n = d_n * 0.9
		End If
		' Checked last, so it discards every factor computed above.
		If ci_nessun = True Then
			d_n = 1
		End If
		' The result is not rounded here; the report rounds it to a whole number when printing.
		ci_carpro = ci_carnom * d_q1 * d_q2 * d_n
	End Sub
	
	''' <summary>
	''' Builds the calculation report as a RelRelazione in four titled sections: introduction, the
	''' combustible table with the nominal load, the three coefficients with the design load, and
	''' the fire-resistance result. It prints ci_carnom and ci_carpro as stored and recomputes only
	''' the per-row products and their sum. Each title, paragraph and table receives rel in its
	''' constructor and is not added to it in any other way here, so document order follows
	''' construction order.
	''' </summary>
	Function CreaRelazione() As RelRelazione
		Dim uc As UMisConvenzioni
		uc = UMisConvenzioni.Predefinito
		Dim rel As New RelRelazione
		Dim par As RelEParagrafo
		Dim tit As RelETitolo
		Dim tes As RelTesto
		Dim tab As RelETabella
		Dim riga As RelTabRiga
		Dim cella As RelTabCella
		Dim val_c As Double
		Dim arr_95 As Double
		Dim unmisdec As UMis.OpzTesto
		unmisdec = UMis.OpzTesto.Predefinito
		Dim val_pa As Double
		Dim val_d As Double
		Dim imm As RelStileImg
		Dim tab_p As RelStileTab
		Dim pag As RelStilePar
		
		' Introduzione
		tit = New RelETitolo("1 Introduzione.", 1, rel)
		par = New RelEParagrafo(rel)
		par.Inserisci("I calcoli riportati di seguito sono volti in accordo con il Decreto 9 Marzo 2007 ")
		tes = New RelTesto("- Prestazioni di resistenza al fuoco delle costruzioni nelle attività " & _
		                   "soggette al controllo del Corpo nazionale dei Vigili del Fuoco -")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		par.Inserisci(tes)
		par.Inserisci(".")
		par = New RelEParagrafo(rel)
		par.Inserisci("Il presente decreto stabilisce i criteri per determinare le prestazioni di " & _
		              "resistenza al ")
		par.Inserisci("fuoco che devono possedere le costruzioni nelle attività soggette al controllo " & _
		              "del Corpo ")
		par.Inserisci("nazionale dei Vigili del Fuoco, ad esclusione delle attività per le quali le " & _
		              "prestazioni ")
		par.Inserisci("di resistenza al fuoco sono espressamente stabilite da specifiche regole tecniche di ")
		par.Inserisci("prevenzione incendi.")
		tit = New RelETitolo("2 Materiali combustibili e carico nominale.", 1, rel)
		par = New RelEParagrafo(rel)
		' The count is concatenated into the sentence. With zero entries the table below holds
		' only its header and a total of 0.
		par.Inserisci("Nel compartimento sono presenti " & com_ncombu & " materiali combustibili, le cui ")
		par.Inserisci("caratteristiche sono riportate nella seguente tabella.")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		' The table has eight columns: row number, name, the five inputs of the nominal-load
		' product, and the product itself. Header cells are built one by one, each centred and in
		' bold.
		tab = New RelETabella(rel)
		riga = New RelTabRiga(tab)
		cella = New RelTabCella(riga)
		cella.Inserisci("")
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
		tes = New RelTesto("Nome combustibile")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
		tes = New RelTesto("g [kg]")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
		tes = New RelTesto("H")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
		tes = New RelTesto("m")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
		tes = New RelTesto("y")
		tes.StileCrea()
		' This run uses the Greek character type, so the symbol shown comes from that font mapping
		' rather than the Latin letter stored.
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
		tes = New RelTesto("N.")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
		' The last header is built from three text runs so that "f" sits as a subscript between
		' "q" and "A".
		tes = New RelTesto("q")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		tes = New RelTesto("f")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		tes = New RelTesto("A")
		tes.StileCrea()
		tes.Stile.Grassetto = True
		cella.Inserisci(tes)
		' The running total and per-row product are reset before the row loop. val_d ends as the
		' same sum CalcolaCaricoNominale forms before dividing.
		val_pa = 0
		val_d = 0
		For i As Integer = 0 To com_ncombu - 1
			riga = New RelTabRiga(tab)
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
			' Row numbers start at 1 although the arrays start at 0.
			cella.Inserisci((i + 1).ToString)
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHSinistra
			cella.Inserisci(com_cnome(i))
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
			cella.Inserisci((Math.Round(com_cmassa(i), 2)).ToString)
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
			cella.Inserisci((Math.Round(com_cpoter(i), 2)).ToString)
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
			cella.Inserisci((Math.Round(com_cparte(i), 2)).ToString)
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
			cella.Inserisci((Math.Round(com_climit(i), 2)).ToString)
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHCentro
			' The object count goes through CDec and is rounded to 0 decimals, so it prints as an
			' integer.
			cella.Inserisci((Math.Round(CDec(com_cnumog(i)), 0)).ToString)
			cella = New RelTabCella(riga)
			cella.StileCrea()
			cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHDestra
			' Same factor order as CalcolaCaricoNominale. Math.Round with no mode rounds halves to
			' even, so a product of 2.5 prints as 2 and 3.5 as 4.
			val_pa = com_cmassa(i) * com_cpoter(i) * com_cparte(i) * com_climit(i) * com_cnumog(i)
			val_d = val_d + val_pa
			cella.Inserisci((Math.Round(val_pa, 0)).ToString)
		Next
		riga = New RelTabRiga(tab)
		cella = New RelTabCella(riga)
		' The first cell of the total row spans seven columns, so the total lands under the
		' product column, the eighth.
		cella.IntervalloColonne = 7
		cella.Inserisci("")
		cella = New RelTabCella(riga)
		cella.StileCrea()
		cella.Stile.Allineamento = RelStileCel.RelAllCella.VCentroHDestra
		cella.Inserisci((Math.Round(val_d, 0)).ToString)
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("In cui:")
		par = New RelEParagrafo(rel)
		par.Inserisci("- g: massa dell'i-esimo combustibile")
		par = New RelEParagrafo(rel)
		par.Inserisci("- H: potere calorifico dell'i-esimo combustibile")
		par = New RelEParagrafo(rel)
		par.Inserisci("- m: fattore di partecipazione dell'i-esimo combustibile")
		par = New RelEParagrafo(rel)
		par.Inserisci("- ")
		tes = New RelTesto("y")
		tes.StileCrea()
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		par.Inserisci(tes)
		par.Inserisci(": fattore di limitazione dell'i-esimo combustibile")
		par = New RelEParagrafo(rel)
		par.Inserisci("- N: numero di oggetti dell'i-esimo combustibile")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("Il valore nominale del carico specifico di progetto è dato dalla sommatoria del ")
		par.Inserisci("prodotto della massa per il potere calorifico inferiore per il fattore di " & _
		              "partecipazione ")
		par.Inserisci("per il fattore di limitazione di ogni singolo materiale combustibile presente " & _
		              "nel ")
		par.Inserisci("compartimento per il numero di elementi presenti. Tale valore è poi diviso per " & _
		              "la superficie ")
		par.Inserisci("in pianta lorda del compartimento.")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("q")
		tes = New RelTesto("f")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" = ")
		tes = New RelTesto("S")
		tes.StileCrea()
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		par.Inserisci(tes)
		par.Inserisci("(g")
		tes = New RelTesto("i")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" • H")
		tes = New RelTesto("i")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" • m")
		tes = New RelTesto("i")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" • ")
		tes = New RelTesto("y")
		tes.StileCrea()
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		par.Inserisci(tes)
		tes = New RelTesto("i")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" • N")
		par.Inserisci(tes)
		par.Inserisci(") / A")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		' The area is concatenated unrounded, with default number formatting.
		par.Inserisci("La superficie lorda del compartimento (A) è pari a " & com_supcom & " m")
		tes = New RelTesto("2")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
		par.Inserisci(tes)
		par.Inserisci(".")
		par = New RelEParagrafo(rel)
		' This sentence mixes val_d, computed here, with the stored ci_carnom. With the sample
		' data it reads 12240 / 10 = 1224 only if CalcolaCaricoNominale has run since the list
		' last changed.
		par.Inserisci("Il risultato ottenuto è pari a: " & val_d & " / " & com_supcom & " = " & ci_carnom & " MJ/m")
		tes = New RelTesto("2")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
		par.Inserisci(tes)
		par.Inserisci(".")
		tit = New RelETitolo("3 Carico specifico di progetto.", 1, rel)
		par = New RelEParagrafo(rel)
		par.Inserisci("Il valore del carico specifico di progetto è dato dal prodotto di tre coefficienti per ")
		par.Inserisci("il valore nominale del carico d'incendio specifico.")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("Il primo coefficiente è funzione della superficie lorda del compartimento. ")
		' arr_95 repeats the d_q1 table of CalcolaCaricoProgetto. A change to either table must be
		' made in both, or the printed coefficients will not multiply to the printed ci_carpro.
		' With nessuno no text is added and arr_95 stays 0.
		Select Case ci_supcom
			Case Superficie.nessuno
			Case Superficie.tipo1
				arr_95 = 1
				par.Inserisci("La superficie del compartimento è minore di 500 m")
				tes = New RelTesto("2")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
				par.Inserisci(tes)
				par.Inserisci(". Il coefficiente ")
				tes = New RelTesto("d")
				tes.StileCrea()
				tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
				par.Inserisci(tes)
				tes = New RelTesto("q1")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
				par.Inserisci(tes)
				par.Inserisci(" è pari a: 1,00.")
			Case Superficie.tipo2
				arr_95 = 1.2
				par.Inserisci("La superficie del compartimento è maggiore di 500 e minore di 1000 m")
				tes = New RelTesto("2")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
				par.Inserisci(tes)
				par.Inserisci(". Il coefficiente ")
				tes = New RelTesto("d")
				tes.StileCrea()
				tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
				par.Inserisci(tes)
				tes = New RelTesto("q1")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
				par.Inserisci(tes)
				par.Inserisci(" è pari a: 1,20.")
			Case Superficie.tipo3
				arr_95 = 1.4
				par.Inserisci("La superficie del compartimento è maggiore di 1000 e minore di 2500 m")
				tes = New RelTesto("2")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
				par.Inserisci(tes)
				par.Inserisci(". Il coefficiente ")
				tes = New RelTesto("d")
				tes.StileCrea()
				tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
				par.Inserisci(tes)
				tes = New RelTesto("q1")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
				par.Inserisci(tes)
				par.Inserisci(" è pari a: 1,40.")
			Case Superficie.tipo4
				arr_95 = 1.6
				par.Inserisci("La superficie del compartimento è maggiore di 2500 e minore di 5000 m")
				tes = New RelTesto("2")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
				par.Inserisci(tes)
				par.Inserisci(". Il coefficiente ")
				tes = New RelTesto("d")
				tes.StileCrea()
				tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
				par.Inserisci(tes)
				tes = New RelTesto("q1")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
				par.Inserisci(tes)
				par.Inserisci(" è pari a: 1,60.")
			Case Superficie.tipo5
				arr_95 = 1.8
				par.Inserisci("La superficie del compartimento è maggiore di 5000 e minore di 10000 m")
				tes = New RelTesto("2")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
				par.Inserisci(tes)
				par.Inserisci(". Il coefficiente ")
				tes = New RelTesto("d")
				tes.StileCrea()
				tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
				par.Inserisci(tes)
				tes = New RelTesto("q1")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
				par.Inserisci(tes)
				par.Inserisci(" è pari a: 1,80.")
			Case Superficie.tipo6
				arr_95 = 2
				par.Inserisci("La superficie del compartimento è maggiore di 10000 m")
				tes = New RelTesto("2")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
				par.Inserisci(tes)
				par.Inserisci(". Il coefficiente ")
				tes = New RelTesto("d")
				tes.StileCrea()
				tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
				par.Inserisci(tes)
				tes = New RelTesto("q1")
				tes.StileCrea()
				tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
				par.Inserisci(tes)
				par.Inserisci(" è pari a: 2,00.")
		End Select
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("Il secondo coefficiente è funzione del rischio di incendio in relazione al tipo " & _
		              "di attività")
		par.Inserisci(" svolta nel compartimento. ")
		' val_c repeats the d_q2 table the same way. For nessuno it stays 0 and the paragraph ends
		' after its opening sentence.
		If ci_classe = Classi.classe1 Then
			val_c = 0.8
			par.Inserisci("L'area presenta un basso rischio di incendio in termini di probabilità " & _
			              "di innesco. ")
			par.Inserisci("Il coefficiente ")
			tes = New RelTesto("d")
			tes.StileCrea()
			tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
			par.Inserisci(tes)
			tes = New RelTesto("q2")
			tes.StileCrea()
			tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
			par.Inserisci(tes)
			par.Inserisci(" è pari a: 0,80.")
		ElseIf ci_classe = Classi.classe2 Then
			val_c = 1
			par.Inserisci("L'area presenta un moderato rischio di incendio in termini di probabilità " & _
			              "di innesco. ")
			par.Inserisci("Il coefficiente ")
			tes = New RelTesto("d")
			tes.StileCrea()
			tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
			par.Inserisci(tes)
			tes = New RelTesto("q2")
			tes.StileCrea()
			tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
			par.Inserisci(tes)
			par.Inserisci(" è pari a: 1,00.")
		ElseIf ci_classe = Classi.classe3 Then
			val_c = 1.2
			par.Inserisci("L'area presenta un alto rischio di incendio in termini di probabilità " & _
			              "di innesco. ")
			par.Inserisci("Il coefficiente ")
			tes = New RelTesto("d")
			tes.StileCrea()
			tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
			par.Inserisci(tes)
			tes = New RelTesto("q2")
			tes.StileCrea()
			tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
			par.Inserisci(tes)
			par.Inserisci(" è pari a: 1,20.")
		ElseIf ci_classe = Classi.nessuno Then
			
		End If
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("Il terzo coefficiente è funzione delle differenti misure di protezione " & _
		              "adottate. ")
		par.Inserisci("Di seguito sono riportate le misure di protezione presenti nel compartimento.")
		' Each True flag adds one line, using the same branches as the d_n factors; ci_nessun adds
		' no line and is not checked here.
		If ci_estinz = True Then
			If ci_estinz_acqua = True Then
				par = New RelEParagrafo(rel)
				par.Inserisci("- Sistema automatico di estizione ad acqua.")
			ElseIf ci_estinz_acqua = False Then
				par = New RelEParagrafo(rel)
				par.Inserisci("- Sistema automatico di estizione non ad acqua.")
			End If
		End If
		If ci_evacua = True Then
			par = New RelEParagrafo(rel)
			par.Inserisci("- Sistema di evacuazione automatica di fumo e calore.")
		End If
		If ci_rivela = True Then
			par = New RelEParagrafo(rel)
			par.Inserisci("- Sistema automatico di rilevazione, segnalazione e allarme di incendio.")
		End If
		If ci_squadr = True Then
			par = New RelEParagrafo(rel)
			par.Inserisci("- Squadra aziendale dedicata alla lotta antincendio.")
		End If
		If ci_idrica = True Then
			If ci_idrica_inter = True Then
				par = New RelEParagrafo(rel)
				par.Inserisci("- Rete idrica antincendio interna.")
			ElseIf ci_idrica_inter = False Then
				par = New RelEParagrafo(rel)
				par.Inserisci("- Rete idrica antincendio interna ed esterna.")
			End If
		End If
		If ci_percor = True Then
			par = New RelEParagrafo(rel)
			par.Inserisci("- Percorsi protetti di accesso.")
		End If
		If ci_socvvf = True Then
			par = New RelEParagrafo(rel)
			par.Inserisci("- Accessibilità ai mezzi di soccorso VVF.")
		End If
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("Il coefficiente ")
		tes = New RelTesto("d")
		tes.StileCrea()
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		par.Inserisci(tes)
		tes = New RelTesto("n")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		' The third coefficient is printed from cn_deltan rounded to two decimals, not from the
		' factor CalcolaCaricoProgetto computes locally.
		par.Inserisci(" è pari a: " & (Math.Round(cn_deltan, 2)).ToString & ".")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("Il valore del carico di incendio specifico di progetto è: ")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		par = New RelEParagrafo(rel)
		par.Inserisci("q")
		tes = New RelTesto("f,d")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" = ")
		tes = New RelTesto("d")
		tes.StileCrea()
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		par.Inserisci(tes)
		tes = New RelTesto("q1")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" • ")
		tes = New RelTesto("d")
		tes.StileCrea()
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		par.Inserisci(tes)
		tes = New RelTesto("q2")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" • ")
		tes = New RelTesto("d")
		tes.StileCrea()
		tes.Stile.CarTipo = RelStileTes.RelCarTipo.Greco
		par.Inserisci(tes)
		tes = New RelTesto("n")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		par.Inserisci(" • q")
		tes = New RelTesto("f")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Pedice
		par.Inserisci(tes)
		' The product line prints d_q1, d_q2 and cn_deltan to two decimals and ci_carnom and
		' ci_carpro as whole numbers. A ci_carpro of 1123.632 prints as 1124.
		par.Inserisci(" = " & (Math.Round(arr_95, 2)).ToString)
		par.Inserisci(" • " & (Math.Round(val_c, 2)).ToString)
		par.Inserisci(" • " & (Math.Round(cn_deltan, 2)).ToString)
		par.Inserisci(" • " & (Math.Round(ci_carnom, 0)).ToString & " = ")
		par.Inserisci((Math.Round(ci_carpro, 0)).ToString)
		par.Inserisci(" MJ/m")
		tes = New RelTesto("2")
		tes.StileCrea()
		tes.Stile.Posizione = RelStileTes.RelPosTesto.Apice
		par.Inserisci(tes)
		par.Inserisci(".")
		par = New RelEParagrafo(rel)
		par.Inserisci("")
		' The results section depends on ci_livell. With nessuno the title is written with no text
		' under it.
		tit = New RelETitolo("4 Risultati.", 1, rel)
		If ci_livell = Livello.livello1 Then
			par = New RelEParagrafo(rel)
			par.Inserisci("Il livello I non rientra nel campo di applicazione del D.M. 09 Marzo 2007.")
		ElseIf ci_livell = Livello.livello2 Then
			par = New RelEParagrafo(rel)
			par.Inserisci("Le classi di resistenza al fuoco per garantire il livello II sono:")
			par = New RelEParagrafo(rel)
			tes = New RelTesto("- 30 minuti per costruzioni ad un piano fuori terra, senza interrati.")
			tes.StileCrea()
			tes.Stile.Grassetto = True
			par.Inserisci(tes)
			tes = New RelTesto("- 30 minuti per costruzioni ad un piano fuori terra, senza interrati.")
			tes.StileCrea()
			tes.Stile.Grassetto = True
			par = New RelEParagrafo(rel)
			par.Inserisci("- 60 minuti per costruzioni fino a due piani fuori terra e un piano interrato.")
		ElseIf ci_livell = Livello.livello3 Then
			' Level III takes the resistance time from ci_carpro bands. Below 100 gives 0 minutes,
			' then 15, 20, 30, 45, 60, 90, 120, 180 and 240 minutes, with band edges at 100, 200,
			' 300, 450, 600, 900, 1200, 1800 and 2400, each lower edge inclusive. Example:
			' 1123.632 falls in 900 to 1200 and prints "90 minuti". If ci_carpro is NaN every
			' comparison is False and no line is written.
			If ci_carpro < 100 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("0 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 100 And ci_carpro < 200 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("15 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 200 And ci_carpro < 300 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("20 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 300 And ci_carpro < 450 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("30 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 450 And ci_carpro < 600 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("45 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 600 And ci_carpro < 900 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("60 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 900 And ci_carpro < 1200 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("90 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 1200 And ci_carpro < 1800 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("120 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 1800 And ci_carpro < 2400 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("180 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			ElseIf ci_carpro >= 2400 Then
				par = New RelEParagrafo(rel)
				par.Inserisci("La classe di resistenza al fuoco per garantire il livello III è:")
				par = New RelEParagrafo(rel)
				tes = New RelTesto("240 minuti.")
				tes.StileCrea()
				tes.Stile.Grassetto = True
				par.Inserisci(tes)
			End If
		ElseIf ci_livell = Livello.livello4 Or ci_livell = Livello.livello5 Then
			par = New RelEParagrafo(rel)
			par.Inserisci("I livelli IV e V possono essere oggetto di specifiche richieste del committente")
			par.Inserisci(" o essere previsti dai capitolati tecnici di progetto. ")
			par.Inserisci("Tali livelli possono essere richiesti dalla autorità competente per costruzioni ")
			par.Inserisci("destinate ad attività di particolare importanza.")
		End If
		' Stili di default
		pag = New RelStilePar
		' Default styles are created after all content. Each is registered in rel.Stili and then
		' applied by its Nome, so the string given to an apply call must match the one registered.
		pag.Nome = "MideVan Paragrafo"
		pag.Allineamento = RelStilePar.RelAllTesto.Giustificato
		pag.StileTesto.CarTipo = RelStileTes.RelCarTipo.PreDef
		pag.StileTesto.CarNome = "Arial"
		pag.StileTesto.CarAltezza = 10
		rel.Stili.StiParInserisci(pag)
		rel.ParApplicaStile(pag.Nome)
		tab_p = New RelStileTab
		tab_p.Nome = "MideVan Tabella"
		tab_p.Allineamento = RelStileTab.RelAllTabella.Centro
		rel.Stili.StiTabInserisci(tab_p)
		rel.TabApplicaStile(tab_p.Nome)
		imm = New RelStileImg
		imm.Nome = "MideVan Immagine"
		imm.Allineamento = RelStileImg.RelAllImmagine.Centro
		rel.Stili.StiImgInserisci(imm)
		rel.ImgApplicaStile(imm.Nome)
		' Assigning to the function name sets the return value.
		CreaRelazione = rel
		
	End Function
	
	''' <summary>
	''' Resets the compartment to a four-entry example with no area band, no class, no protection
	''' measures and no level, and sets the file name. Because area band and class are nessuno,
	''' CalcolaCaricoProgetto returns without a result for this data until both are chosen, while
	''' CalcolaCaricoNominale gives 1224.
	''' </summary>
	Public Sub GeneraDatiEsempio()
		' Generazione di dati di esempio
		g_dp.NomeFile = "ci_nuovo.inc"
		ci_supcom = Superficie.nessuno
		' An area of 10 keeps the nominal-load division finite for the example list.
		com_supcom = 10
		ci_classe = Classi.nessuno
		ci_estinz = False
		ci_estinz_acqua = False
		ci_evacua = False
		ci_rivela = False
		ci_squadr = False
		ci_idrica = False
		ci_idrica_inter = False
		ci_percor = False
		ci_socvvf = False
		ci_nessun = False
		cn_calces = False
		' The count is set to 4 and entries 0 to 3 are filled. Slots above 3 keep any values they
		' held, hidden while the count stays at 4.
		com_ncombu = 4
		com_cnome(0) = "Computer"
		com_cnumog(0) = 1
		com_cmassa(0) = 5
		com_cpoter(0) = 168
		com_cparte(0) = 1
		com_climit(0) = 1
		com_cnome(1) = "Sedia"
		com_cnumog(1) = 2
		com_cmassa(1) = 10
		com_cpoter(1) = 70
		com_cparte(1) = 0.8
		com_climit(1) = 1
		com_cnome(2) = "Tavolo"
		com_cnumog(2) = 1
		com_cmassa(2) = 20
		com_cpoter(2) = 430
		com_cparte(2) = 0.8
		com_climit(2) = 1
		com_cnome(3) = "Libri"
		com_cnumog(3) = 20
		com_cmassa(3) = 10
		com_cpoter(3) = 17
		com_cparte(3) = 1
		com_climit(3) = 1
		' ci_carnom, ci_carpro, ci_resist, cn_deltan and com_cselez are not reset here, so they
		' keep earlier values until recalculated or reloaded.
		ci_livell = Livello.nessuno
	End Sub
	
	Function NomeFileCombustibili() As String
		' The path is DirCustom, a directory separator, then IniFile joined directly to
		' "combustibili.txt" with no separator between them.
		NomeFileCombustibili = g_dp.DirCustom & _
		                       System.IO.Path.DirectorySeparatorChar & _
		                       g_dp.IniFile & "combustibili.txt"
	End Function
	
	''' <summary>
	''' Writes the material tables: each count first, then every entry below it with its index, so
	''' FileApriCombustibili can put each value back in its slot. Entries at or beyond the counts
	''' are not written.
	''' </summary>
	Sub FileSalvaCombustibili(ByVal nomefile As String)
		' Salva tutti i dati in nomefile
		AppSalvaFile.IniziaSalvataggio(nomefile, "IS CarInc", g_dp.Release)
		' Materiali
		AppSalvaFile.SalvaValore("mt1_nrocat", mt1_nrocat)
		For i As Integer = 0 To mt1_nrocat - 1
			' Entries share one key name and are told apart by the index argument.
			AppSalvaFile.SalvaValore("mt1_descat", mt1_descat(i), i)
		Next
		AppSalvaFile.SalvaValore("mt1_nromat", mt1_nromat)
		For i As Integer = 0 To mt1_nromat - 1
			AppSalvaFile.SalvaValore("mt1_desmat", mt1_desmat(i), i)
			AppSalvaFile.SalvaValore("mt1_potmat", mt1_potmat(i), i)
			AppSalvaFile.SalvaValore("mt1_PunCat", mt1_PunCat(i), i)
		Next
		' Closes the sequence started by IniziaSalvataggio; every SalvaValore call must sit
		' between the two.
		AppSalvaFile.TerminaSalvataggio()
	End Sub
	
	''' <summary>
	''' Reads values back by name in whatever order the file holds them; names the Select Case does
	''' not list are skipped. Slots are filled from the stored index, so an index above DIM002, or
	''' DIM001 for categories, raises an index-out-of-range error. Slots the file lacks keep their
	''' earlier contents, even beyond the newly read count.
	''' </summary>
	Sub FileApriCombustibili(ByVal nomefile As String)
		' Apre dati da nomefile
		Dim pr As New AppApriFile.InfoProgramma
		Dim it As New AppApriFile.InfoDato
		AppApriFile.IniziaLettura(nomefile, pr)
		' The loop runs while LeggiValore returns True, and the same InfoDato object is reused for
		' every read.
		Do While AppApriFile.LeggiValore(it)
			Select Case it.Nome
				' Materiali
				Case "mt1_nrocat" : mt1_nrocat = it.ValoreInteger
				Case "mt1_descat" : mt1_descat(it.Indice(0)) = it.Valore
				Case "mt1_nromat" : mt1_nromat = it.ValoreInteger
				Case "mt1_desmat" : mt1_desmat(it.Indice(0)) = it.Valore
				Case "mt1_potmat" : mt1_potmat(it.Indice(0)) = it.ValoreDouble
				Case "mt1_PunCat" : mt1_PunCat(it.Indice(0)) = it.ValoreInteger
			End Select
		Loop
		AppApriFile.TerminaLettura()
	End Sub
	
	''' <summary>
	''' Writes the whole compartment state: inputs and flags, the combustible list with its count,
	''' the area, the stored results, the level and the resistance class. The material tables are
	''' not part of this file; they go through FileSalvaCombustibili. Enum fields are passed to
	''' SalvaValore as they are.
	''' </summary>
	Sub FileSalvaTutto(ByVal nomefile As String)
		' Salva tutti i dati in nomefile
		AppSalvaFile.IniziaSalvataggio(nomefile, "IS CarInc", g_dp.Release)
		AppSalvaFile.SalvaValore("ci_supcom", ci_supcom)
		AppSalvaFile.SalvaValore("ci_classe", ci_classe)
		AppSalvaFile.SalvaValore("ci_estinz", ci_estinz)
		AppSalvaFile.SalvaValore("ci_estinz_acqua", ci_estinz_acqua)
		AppSalvaFile.SalvaValore("ci_evacua", ci_evacua)
		AppSalvaFile.SalvaValore("ci_rivela", ci_rivela)
		AppSalvaFile.SalvaValore("ci_squadr", ci_squadr)
		AppSalvaFile.SalvaValore("ci_idrica", ci_idrica)
		AppSalvaFile.SalvaValore("ci_idrica_inter", ci_idrica_inter)
		AppSalvaFile.SalvaValore("ci_percor", ci_percor)
		AppSalvaFile.SalvaValore("ci_socvvf", ci_socvvf)
		AppSalvaFile.SalvaValore("ci_nessun", ci_nessun)
		AppSalvaFile.SalvaValore("cn_calces", cn_calces)
		AppSalvaFile.SalvaValore("cn_deltan", cn_deltan)
		' COMBUSTIBILI
		AppSalvaFile.SalvaValore("com_ncombu", com_ncombu)
		' Only the first com_ncombu entries are written, each with its index.
		For i As Integer = 0 To com_ncombu - 1
			AppSalvaFile.SalvaValore("com_cnome", com_cnome(i), i)
			AppSalvaFile.SalvaValore("com_cnumog", com_cnumog(i), i)
			AppSalvaFile.SalvaValore("com_cmassa", com_cmassa(i), i)
			AppSalvaFile.SalvaValore("com_cpoter", com_cpoter(i), i)
			AppSalvaFile.SalvaValore("com_cparte", com_cparte(i), i)
			AppSalvaFile.SalvaValore("com_climit", com_climit(i), i)
		Next
		AppSalvaFile.SalvaValore("com_cselez", com_cselez)
		AppSalvaFile.SalvaValore("com_supcom", com_supcom)
		
		' Results are saved as last computed, not recalculated at save time.
		AppSalvaFile.SalvaValore("ci_carnom", ci_carnom)
		AppSalvaFile.SalvaValore("ci_carpro", ci_carpro)
		
		AppSalvaFile.SalvaValore("ci_livell", ci_livell)
		AppSalvaFile.SalvaValore("ci_resist", ci_resist)
		
		AppSalvaFile.TerminaSalvataggio()
	End Sub
	
	''' <summary>
	''' Restores what FileSalvaTutto writes, matched by name. Enum fields are assigned from
	''' ValoreInteger, which relies on implicit Integer-to-enum conversion and so compiles only with
	''' Option Strict Off. Combustible indexes above DIMCOM raise an index error, and slots missing
	''' from the file keep their previous values.
	''' </summary>
	Sub FileApriTutto(ByVal nomefile As String)
		' Apre dati da nomefile
		Dim pr As New AppApriFile.InfoProgramma
		Dim it As New AppApriFile.InfoDato
		AppApriFile.IniziaLettura(nomefile, pr)
		Do While AppApriFile.LeggiValore(it)
			Select Case it.Nome
				Case "ci_supcom" : ci_supcom = it.ValoreInteger
				Case "ci_classe" : ci_classe = it.ValoreInteger
				Case "ci_estinz" : ci_estinz = it.ValoreBoolean
				Case "ci_estinz_acqua" : ci_estinz_acqua = it.ValoreBoolean
				Case "ci_evacua" : ci_evacua = it.ValoreBoolean
				Case "ci_rivela" : ci_rivela = it.ValoreBoolean
				Case "ci_squadr" : ci_squadr = it.ValoreBoolean
				Case "ci_idrica" : ci_idrica = it.ValoreBoolean
				Case "ci_idrica_inter" : ci_idrica_inter = it.ValoreBoolean
				Case "ci_percor" : ci_percor = it.ValoreBoolean
				Case "ci_socvvf" : ci_socvvf = it.ValoreBoolean
				Case "ci_nessun" : ci_nessun = it.ValoreBoolean
				Case "cn_calces" : cn_calces = it.ValoreBoolean
				Case "cn_deltan" : cn_deltan = it.ValoreDouble
				' COMBUSTIBILI
				Case "com_ncombu" : com_ncombu = it.ValoreInteger
				' Each indexed value goes to the slot given by Indice(0), whether or not
				' com_ncombu has been read yet.
				Case "com_cnome" : com_cnome(it.Indice(0)) = it.Valore
				Case "com_cnumog" : com_cnumog(it.Indice(0)) = it.ValoreInteger
				Case "com_cmassa" : com_cmassa(it.Indice(0)) = it.ValoreDouble
				Case "com_cpoter" : com_cpoter(it.Indice(0)) = it.ValoreDouble
				Case "com_cparte" : com_cparte(it.Indice(0)) = it.ValoreDouble
				Case "com_climit" : com_climit(it.Indice(0)) = it.ValoreDouble
				Case "com_cselez" : com_cselez = it.ValoreInteger
				Case "com_supcom" : com_supcom = it.ValoreDouble
					
				' ci_carnom and ci_carpro come back as stored, so they match the reloaded inputs
				' only if they matched when saved.
				Case "ci_carnom" : ci_carnom = it.ValoreDouble
				Case "ci_carpro" : ci_carpro = it.ValoreDouble
					
				Case "ci_livell" : ci_livell = it.ValoreInteger
				Case "ci_resist" : ci_resist = it.ValoreInteger
			End Select
		Loop
		AppApriFile.TerminaLettura()
	End Sub
	
	
End Module
