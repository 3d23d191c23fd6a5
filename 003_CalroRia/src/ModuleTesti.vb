' Builds the Italian-language survey report (a RelRelazione) from module-level state that other
' code fills in: classification choices, joint orientations, wedge and planar stability results,
' seismic parameters and rockfall simulation output. The Testo* functions turn each stored enum
' choice into a phrase that names the class and its rating. The Relazione* subroutines append
' titles, paragraphs, tables and images to one shared RelRelazione, in the order the elements are
' created. Drawings are first rendered to temporary JPEG files and then referenced by image
' elements. RelazioneTotale chooses the sections from the rel_* and *_compilato flags, and each
' CreaRelazione* function builds one section into a fresh report of its own.
Imports MideVan

Module ModuleTesti

#Region "Testi parametri"

    ''' <summary>
    ''' Converts the stored RMR '76 P1 choice (uniaxial compressive strength class of the intact
    ''' rock) into report text that names the range and its rating. For example, Tra50E100 gives
    ''' "tra 50 e 100 [MPa], corrispondente al parametro 7". It reads rmr_p1_scelto directly, so it
    ''' shows whatever the input form last stored. Any value outside the seven listed members,
    ''' including one never set, gives "INDETERMINATO". Both RelazioneRMR and RelazioneROMA call it,
    ''' so a wording change shows up in both sections.
    ''' </summary>
    Function RMRTestoP1() As String
        Dim txt As String = ""

        Select Case rmr_p1_scelto
            Case RMRSceltaP1.MaggioreDi250
                txt = "> 250 [MPa], corrispondente al parametro 15"
            Case RMRSceltaP1.Tra100E250
                txt = "tra 100 e 250 [MPa], corrispondente al parametro 12"
            Case RMRSceltaP1.Tra50E100
                txt = "tra 50 e 100 [MPa], corrispondente al parametro 7"
            Case RMRSceltaP1.Tra25E50
                txt = "tra 25 e 50 [MPa], corrispondente al parametro 4"
            Case RMRSceltaP1.Tra5E25
                txt = "tra 5 e 25 [MPa], corrispondente al parametro 2"
            Case RMRSceltaP1.Tra1E5
                txt = "tra 1 e 5 [MPa], corrispondente al parametro 1"
            Case RMRSceltaP1.MinoreDi1
                txt = "< 1 [MPa], corrispondente al parametro 0"
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMRTestoP1 = txt
    End Function

    ''' <summary>
    ''' Text for the RMR '76 P2 (RQD) band held in rmr_p2_scelto. There are five bands, and the
    ''' rating falls as the percentage falls: 90–100% gives 20, below 25% gives 3. Unknown or unset
    ''' choices fall through to "INDETERMINATO", like the other lookups in this region.
    ''' </summary>
    Function RMRTestoP2() As String
        Dim txt As String = ""

        Select Case rmr_p2_scelto
            Case RMRSceltaP2.Tra90E100
                txt = "tra 90 e 100%, corrispondente al parametro 20"
            Case RMRSceltaP2.Tra75E90
                txt = "tra 75 e 90%, corrispondente al parametro 17"
            Case RMRSceltaP2.Tra50E75
                txt = "tra 50 e 75%, corrispondente al parametro 13"
            Case RMRSceltaP2.Tra25E50
                txt = "tra 25 e 50%, corrispondente al parametro 8"
            Case RMRSceltaP2.MinoreDi25
                txt = "minore del 25%, corrispondente al parametro 3"
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMRTestoP2 = txt
    End Function

    ''' <summary>
    ''' Text for the RMR '76 P3 (discontinuity spacing) class. The scale switches from metres to
    ''' millimetres for the two smallest classes: Tra60E200 (60–200 mm, rating 8) continues below
    ''' Tra0p2E0p6 (0.2–0.6 m, rating 12). The printed units therefore change within one scale.
    ''' </summary>
    Function RMRTestoP3() As String
        Dim txt As String = ""

        Select Case rmr_p3_scelto
            Case RMRSceltaP3.MaggioreDi2
                txt = "> 2 m, corrispondente al parametro 20"
            Case RMRSceltaP3.Tra0p6E2
                txt = "tra 0.6 e 2 m, corrispondente al parametro 15"
            Case RMRSceltaP3.Tra0p2E0p6
                txt = "tra 0.2 e 0.6 m, corrispondente al parametro 12"
            Case RMRSceltaP3.Tra60E200
                txt = "tra 60 e 200 mm, corrispondente al parametro 8"
            Case RMRSceltaP3.MinoreDi60
                txt = "< di 60 mm, corrispondente al parametro 5"
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMRTestoP3 = txt
    End Function

    ''' <summary>
    ''' Text for the RMR '76 P4 (discontinuity condition) choice. The ratings run from 30 for very
    ''' rough, tight joints with hard walls down to 0 for soft infill thicker than 5 mm. The two
    ''' PocoScabre members differ only in hard (25) versus soft (20) joint walls.
    ''' </summary>
    Function RMRTestoP4() As String
        Dim txt As String = ""

        Select Case rmr_p4_scelto
            Case RMRSceltaP4.MoltoScabre
                txt = "molto scabre, non continue, non separate, lembi duri, corrispondente al parametro 30"
            Case RMRSceltaP4.PocoScabreD
                txt = "poco scabre, separazione < 1 mm, lembi duri, corrispondente al parametro 25"
            Case RMRSceltaP4.PocoScabreS
                txt = "poco scabre, separazione < 1 mm, lembi soffici, corrispondente al parametro 20"
            Case RMRSceltaP4.Lisce
                txt = "lisce o con riempimento (< 5 mm) giunti aperti (1-5 mm) e continui, corrispondente al parametro 10"
            Case RMRSceltaP4.RiempS
                txt = "riempimento soffice (> 5 mm), corrispondente al parametro 0"
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMRTestoP4 = txt
    End Function

    ''' <summary>
    ''' Text for the RMR '76 P5 (water inflow) choice. The rating drops as the inflow rises, from 15
    ''' for none to 0 above 125 l/min. RelazioneROMA also reuses this text as its A5 item.
    ''' </summary>
    Function RMRTestoP5() As String
        Dim txt As String = ""

        Select Case rmr_p5_scelto
            Case RMRSceltaP5.Nessuna
                txt = "nessuna, corrispondente al parametro 15"
            Case RMRSceltaP5.MinoreDi10
                txt = "< 10 l/min, corrispondente al parametro 10"
            Case RMRSceltaP5.Tra10E25
                txt = "tra 10 e 25 l/min, corrispondente al parametro 7"
            Case RMRSceltaP5.Tra25E125
                txt = "tra 25 e 125 l/min, corrispondente al parametro 4"
            Case RMRSceltaP5.MaggioreDi125
                txt = "> 125 l/min, corrispondente al parametro 0"
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMRTestoP5 = txt
    End Function

    ''' <summary>
    ''' Same phrase table as RMRTestoP5 and the same RMRSceltaP5 enum, but it reads rmr89_p5_scelto.
    ''' The RMR '89 section therefore reports its own water choice, independent of the '76 one. A
    ''' wording change has to be made in both functions to keep them aligned.
    ''' </summary>
    Function RMR89TestoP5() As String
        Dim txt As String = ""

        Select Case rmr89_p5_scelto
            Case RMRSceltaP5.Nessuna
                txt = "nessuna, corrispondente al parametro 15"
            Case RMRSceltaP5.MinoreDi10
                txt = "< 10 l/min, corrispondente al parametro 10"
            Case RMRSceltaP5.Tra10E25
                txt = "tra 10 e 25 l/min, corrispondente al parametro 7"
            Case RMRSceltaP5.Tra25E125
                txt = "tra 25 e 125 l/min, corrispondente al parametro 4"
            Case RMRSceltaP5.MaggioreDi125
                txt = "> 125 l/min, corrispondente al parametro 0"
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMR89TestoP5 = txt
    End Function


    ''' <summary>
    ''' Two-key lookup for the RMR '76 P6 orientation adjustment: the joint inclination class
    ''' (rmr_p6i_scelto) combined with the type of work (rmr_p6o_scelto: tunnels, foundations or
    ''' slopes). All ratings are zero or negative and are harsher for slopes. For example,
    ''' Sfavorevole with Pendii gives -50, while Sfavorevole with Gallerie gives -10.
    ''' </summary>
    Function RMRTestoP6() As String
        ' Starting from "INDETERMINATO" rather than an empty string matters here. The inner Select
        ' blocks have no Case Else, so a known inclination with an unrecognised work type leaves
        ' this initial value as the result.
        Dim txt As String = "INDETERMINATO"

        Select Case rmr_p6i_scelto
            Case RMRSceltaP6tipoInclinazione.MoltoFavorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "molto favorevole e Gallerie come tipologia opera, corrispondente al parametro 0"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "molto favorevole e Fondazioni come tipologia opera, corrispondente al parametro 0"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "molto favorevole e Pendii come tipologia opera, corrispondente al parametro 0"
                End Select
            Case RMRSceltaP6tipoInclinazione.Favorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "favorevole e Gallerie come tipologia opera, corrispondente al parametro -2"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "favorevole e Fondazioni come tipologia opera, corrispondente al parametro -2"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "favorevole e Pendii come tipologia opera, corrispondente al parametro -5"
                End Select
            Case RMRSceltaP6tipoInclinazione.Mediocre
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "mediocre e Gallerie come tipologia opera, corrispondente al parametro -5"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "mediocre e Fondazioni come tipologia opera, corrispondente al parametro -7"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "mediocre e Pendii come tipologia opera, corrispondente al parametro -25"
                End Select
            Case RMRSceltaP6tipoInclinazione.Sfavorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "sfavorevole e Gallerie come tipologia opera, corrispondente al parametro -10"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "sfavorevole e Fondazioni come tipologia opera, corrispondente al parametro -15"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "sfavorevole e Pendii come tipologia opera, corrispondente al parametro -50"
                End Select
            Case RMRSceltaP6tipoInclinazione.MoltoSfavorevole
                Select Case rmr_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "molto sfavorevole e Gallerie come tipologia opera, corrispondente al parametro -12"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "molto sfavorevole e Fondazioni come tipologia opera, corrispondente al parametro -25"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "molto sfavorevole e Pendii come tipologia opera, corrispondente al parametro -60"
                End Select
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMRTestoP6 = txt
    End Function

    ''' <summary>
    ''' Copy of the RMRTestoP6 table keyed on rmr89_p6i_scelto and rmr89_p6o_scelto, so the RMR '89
    ''' section prints its own orientation choice. The numbers must be kept in step with RMRTestoP6
    ''' by hand.
    ''' </summary>
    Function RMR89TestoP6() As String
        Dim txt As String = "INDETERMINATO"

        Select Case rmr89_p6i_scelto
            Case RMRSceltaP6tipoInclinazione.MoltoFavorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "molto favorevole e Gallerie come tipologia opera, corrispondente al parametro 0"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "molto favorevole e Fondazioni come tipologia opera, corrispondente al parametro 0"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "molto favorevole e Pendii come tipologia opera, corrispondente al parametro 0"
                End Select
            Case RMRSceltaP6tipoInclinazione.Favorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "favorevole e Gallerie come tipologia opera, corrispondente al parametro -2"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "favorevole e Fondazioni come tipologia opera, corrispondente al parametro -2"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "favorevole e Pendii come tipologia opera, corrispondente al parametro -5"
                End Select
            Case RMRSceltaP6tipoInclinazione.Mediocre
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "mediocre e Gallerie come tipologia opera, corrispondente al parametro -5"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "mediocre e Fondazioni come tipologia opera, corrispondente al parametro -7"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "mediocre e Pendii come tipologia opera, corrispondente al parametro -25"
                End Select
            Case RMRSceltaP6tipoInclinazione.Sfavorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "sfavorevole e Gallerie come tipologia opera, corrispondente al parametro -10"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "sfavorevole e Fondazioni come tipologia opera, corrispondente al parametro -15"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "sfavorevole e Pendii come tipologia opera, corrispondente al parametro -50"
                End Select
            Case RMRSceltaP6tipoInclinazione.MoltoSfavorevole
                Select Case rmr89_p6o_scelto
                    Case RMRSceltaP6tipoOpera.Gallerie
                        txt = "molto sfavorevole e Gallerie come tipologia opera, corrispondente al parametro -12"
                    Case RMRSceltaP6tipoOpera.Fondazioni
                        txt = "molto sfavorevole e Fondazioni come tipologia opera, corrispondente al parametro -25"
                    Case RMRSceltaP6tipoOpera.Pendii
                        txt = "molto sfavorevole e Pendii come tipologia opera, corrispondente al parametro -60"
                End Select
            Case Else
                txt = "INDETERMINATO"
        End Select

        RMR89TestoP6 = txt
    End Function


    ''' <summary>
    ''' GSI version of the strength text. It has the same bands and ratings as RMRTestoP1 but reads
    ''' gsi_p1_scelto through the GSISceltaP1 enum, so the GSI input keeps its own choices apart
    ''' from the RMR ones.
    ''' </summary>
    Function GSITestoP1() As String
        Dim txt As String = ""

        Select Case gsi_p1_scelto
            Case GSISceltaP1.MaggioreDi250
                txt = "> 250 [MPa], corrispondente al parametro 15"
            Case GSISceltaP1.Tra100E250
                txt = "tra 100 e 250 [MPa], corrispondente al parametro 12"
            Case GSISceltaP1.Tra50E100
                txt = "tra 50 e 100 [MPa], corrispondente al parametro 7"
            Case GSISceltaP1.Tra25E50
                txt = "tra 25 e 50 [MPa], corrispondente al parametro 4"
            Case GSISceltaP1.Tra5E25
                txt = "tra 5 e 25 [MPa], corrispondente al parametro 2"
            Case GSISceltaP1.Tra1E5
                txt = "tra 1 e 5 [MPa], corrispondente al parametro 1"
            Case GSISceltaP1.MinoreDi1
                txt = "< 1 [MPa], corrispondente al parametro 0"
            Case Else
                txt = "INDETERMINATO"
        End Select

        GSITestoP1 = txt
    End Function

    ''' <summary>
    ''' GSI RQD text, mirroring RMRTestoP2 (20 down to 3), keyed on gsi_p2_scelto.
    ''' </summary>
    Function GSITestoP2() As String
        Dim txt As String = ""

        Select Case gsi_p2_scelto
            Case GSISceltaP2.Tra90E100
                txt = "tra 90 e 100%, corrispondente al parametro 20"
            Case GSISceltaP2.Tra75E90
                txt = "tra 75 e 90%, corrispondente al parametro 17"
            Case GSISceltaP2.Tra50E75
                txt = "tra 50 e 75%, corrispondente al parametro 13"
            Case GSISceltaP2.Tra25E50
                txt = "tra 25 e 50%, corrispondente al parametro 8"
            Case GSISceltaP2.MinoreDi25
                txt = "minore del 25%, corrispondente al parametro 3"
            Case Else
                txt = "INDETERMINATO"
        End Select

        GSITestoP2 = txt
    End Function

    ''' <summary>
    ''' GSI spacing text, mirroring RMRTestoP3, including the switch from metres to millimetres for
    ''' the two smallest classes. It is keyed on gsi_p3_scelto.
    ''' </summary>
    Function GSITestoP3() As String
        Dim txt As String = ""

        Select Case gsi_p3_scelto
            Case GSISceltaP3.MaggioreDi2
                txt = "> 2 m, corrispondente al parametro 20"
            Case GSISceltaP3.Tra0p6E2
                txt = "tra 0.6 e 2 m, corrispondente al parametro 15"
            Case GSISceltaP3.Tra0p2E0p6
                txt = "tra 0.2 e 0.6 m, corrispondente al parametro 12"
            Case GSISceltaP3.Tra60E200
                txt = "tra 60 e 200 mm, corrispondente al parametro 8"
            Case GSISceltaP3.MinoreDi60
                txt = "< di 60 mm, corrispondente al parametro 5"
            Case Else
                txt = "INDETERMINATO"
        End Select

        GSITestoP3 = txt
    End Function

    ''' <summary>
    ''' GSI joint-condition text, mirroring RMRTestoP4 (30 down to 0), keyed on gsi_p4_scelto.
    ''' </summary>
    Function GSITestoP4() As String
        Dim txt As String = ""

        Select Case gsi_p4_scelto
            Case GSISceltaP4.MoltoScabre
                txt = "molto scabre, non continue, non separate, lembi duri, corrispondente al parametro 30"
            Case GSISceltaP4.PocoScabreD
                txt = "poco scabre, separazione < 1 mm, lembi duri, corrispondente al parametro 25"
            Case GSISceltaP4.PocoScabreS
                txt = "poco scabre, separazione < 1 mm, lembi soffici, corrispondente al parametro 20"
            Case GSISceltaP4.Lisce
                txt = "lisce o con riempimento (< 5 mm) giunti aperti (1-5 mm) e continui, corrispondente al parametro 10"
            Case GSISceltaP4.RiempS
                txt = "riempimento soffice (> 5 mm), corrispondente al parametro 0"
            Case Else
                txt = "INDETERMINATO"
        End Select

        GSITestoP4 = txt
    End Function


    ''' <summary>
    ''' GSI has no P5 text function, because RelazioneGSI writes the water rating as a fixed 15.
    ''' This P6 lookup repeats the RMR orientation matrix on gsi_p6i_scelto and gsi_p6o_scelto. The
    ''' "INDETERMINATO" initial value again covers an unmatched work type inside a matched
    ''' inclination.
    ''' </summary>
    Function GSITestoP6() As String
        Dim txt As String = "INDETERMINATO"

        Select Case gsi_p6i_scelto
            Case GSISceltaP6tipoInclinazione.MoltoFavorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        txt = "molto favorevole e Gallerie come tipologia opera, corrispondente al parametro 0"
                    Case GSISceltaP6tipoOpera.Fondazioni
                        txt = "molto favorevole e Fondazioni come tipologia opera, corrispondente al parametro 0"
                    Case GSISceltaP6tipoOpera.Pendii
                        txt = "molto favorevole e Pendii come tipologia opera, corrispondente al parametro 0"
                End Select
            Case GSISceltaP6tipoInclinazione.Favorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        txt = "favorevole e Gallerie come tipologia opera, corrispondente al parametro -2"
                    Case GSISceltaP6tipoOpera.Fondazioni
                        txt = "favorevole e Fondazioni come tipologia opera, corrispondente al parametro -2"
                    Case GSISceltaP6tipoOpera.Pendii
                        txt = "favorevole e Pendii come tipologia opera, corrispondente al parametro -5"
                End Select
            Case GSISceltaP6tipoInclinazione.Mediocre
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        txt = "mediocre e Gallerie come tipologia opera, corrispondente al parametro -5"
                    Case GSISceltaP6tipoOpera.Fondazioni
                        txt = "mediocre e Fondazioni come tipologia opera, corrispondente al parametro -7"
                    Case GSISceltaP6tipoOpera.Pendii
                        txt = "mediocre e Pendii come tipologia opera, corrispondente al parametro -25"
                End Select
            Case GSISceltaP6tipoInclinazione.Sfavorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        txt = "sfavorevole e Gallerie come tipologia opera, corrispondente al parametro -10"
                    Case GSISceltaP6tipoOpera.Fondazioni
                        txt = "sfavorevole e Fondazioni come tipologia opera, corrispondente al parametro -15"
                    Case GSISceltaP6tipoOpera.Pendii
                        txt = "sfavorevole e Pendii come tipologia opera, corrispondente al parametro -50"
                End Select
            Case GSISceltaP6tipoInclinazione.MoltoSfavorevole
                Select Case gsi_p6o_scelto
                    Case GSISceltaP6tipoOpera.Gallerie
                        txt = "molto sfavorevole e Gallerie come tipologia opera, corrispondente al parametro -12"
                    Case GSISceltaP6tipoOpera.Fondazioni
                        txt = "molto sfavorevole e Fondazioni come tipologia opera, corrispondente al parametro -25"
                    Case GSISceltaP6tipoOpera.Pendii
                        txt = "molto sfavorevole e Pendii come tipologia opera, corrispondente al parametro -60"
                End Select
            Case Else
                txt = "INDETERMINATO"
        End Select

        GSITestoP6 = txt
    End Function


    ''' <summary>
    ''' Text for the Barton Q alteration number Ja chosen in q_ja_scelto. The cases are not in
    ''' rating order: ZonaDIRoccia (9) follows RiempArgilla (10), and ZonaArgillaSil gives 5.
    ''' PatinaPocaArg and ParticelleDiSabbia both carry 4, and only their descriptions tell them
    ''' apart in the report.
    ''' </summary>
    Function QTestoJa() As String
        Dim txt As String = ""

        Select Case q_ja_scelto
            Case QSceltaJa.RiempImpNonRamm
                txt = "riempimento impermeabile, non rammollente, cementante, resistente, corrispondente al parametro 0.75"
            Case QSceltaJa.ParetiNonAlt
                txt = "pareti non alterate, presente alterazione in tracce, corrispondente al parametro 1"
            Case QSceltaJa.LembiDebAlt
                txt = "lembi debolmente alterati,patine sui lembi stessi con minerali non rammollenti, corrispondente al parametro 2"
            Case QSceltaJa.PatinaSiltosa
                txt = "patina siltosa - sabbioso limosa, non rammollente, corrispondente al parametro 3"
            Case QSceltaJa.PatinaPocaArg
                txt = "patine con poca argilla o simili (argille debolmente espansive), corrispondente al parametro 4"
            Case QSceltaJa.ParticelleDiSabbia
                txt = "particelle di sabbia, roccia frantumata ma in assenza di argilla, corrispondente al parametro 4"
            Case QSceltaJa.RiempArgillosiF
                txt = "riempimenti argillosi, fortemente sovraconsolidati, corrispondente al parametro 6"
            Case QSceltaJa.RiempArgillosiM
                txt = "riempimenti argillosi, mediamente o debolmente sovraconsolidati, corrispondente al parametro 8"
            Case QSceltaJa.RiempArgilla
                txt = "riempimenti con argilla rigonfiante, corrispondente al parametro 10"
            Case QSceltaJa.ZonaDIRoccia
                txt = "zone di roccia fratturata e argilla, corrispondente al parametro 9"
            Case QSceltaJa.ZonaArgillaSil
                txt = "zone di argilla siltosa o sabbiosa con piccole % di argilla rammollente, corrispondente al parametro 5"
            Case QSceltaJa.ZonaArgilla
                txt = "zone prevalentemente in argilla, corrispondente al parametro 15"
            Case Else
                txt = "INDETERMINATO"
        End Select

        QTestoJa = txt
    End Function

    ''' <summary>
    ''' Text for the joint set number Jn. The value grows with the number of joint sets and with
    ''' added random joints, from 0.75 for massive rock to 20 for heavily crushed rock. Each "più
    ''' random" variant sits one step above its plain counterpart, for example DueFam 4 and DueFamR
    ''' 6.
    ''' </summary>
    Function QTestoJn() As String
        Dim txt As String = ""

        Select Case q_jn_scelto
            Case QSceltaJn.Massivo
                txt = "massivo, pochi giunti, corrispondente al parametro 0.75"
            Case QSceltaJn.UnaFam
                txt = "una famiglia, corrispondente al parametro 2"
            Case QSceltaJn.UnaFamR
                txt = "una famiglia più random, corrispondente al parametro 3"
            Case QSceltaJn.DueFam
                txt = "due famiglie, corrispondente al parametro 4"
            Case QSceltaJn.DueFamR
                txt = "due famiglie più random, corrispondente al parametro 6"
            Case QSceltaJn.TreFam
                txt = "tre famiglie, corrispondente al parametro 9"
            Case QSceltaJn.TreFamR
                txt = "tre famiglie più random, corrispondente al parametro 12"
            Case QSceltaJn.PiuDiTreFam
                txt = "tre o più famiglie, random, corrispondente al parametro 15"
            Case QSceltaJn.RocciaFrant
                txt = "roccia molto frantumata, corrispondente al parametro 20"
            Case Else
                txt = "INDETERMINATO"
        End Select

        QTestoJn = txt
    End Function

    ''' <summary>
    ''' Text for the joint roughness number Jr, from 4 for discontinuous joints down to 0.5 for
    ''' slickensided planar ones. LevigOnd and ScabriPiani share 1.5. The two zone cases
    ''' (clay-bearing and crushed rock) both print 1.
    ''' </summary>
    Function QTestoJr() As String
        Dim txt As String = ""

        Select Case q_jr_scelto
            Case QSceltaJr.Discont
                txt = "giunti discontinui, corrispondente al parametro 4"
            Case QSceltaJr.ScabriOnd
                txt = "scabri o irregolari, ondulati, corrispondente al parametro 3"
            Case QSceltaJr.PianiOnd
                txt = "lisci, ondulati, corrispondente al parametro 2"
            Case QSceltaJr.LevigOnd
                txt = "levigati (SLK), ondulati, corrispondente al parametro 1.5"
            Case QSceltaJr.ScabriPiani
                txt = "scabri o irregolari, piani, corrispondente al parametro 1.5"
            Case QSceltaJr.LisciPiani
                txt = "lisci, piani, corrispondente al parametro 1"
            Case QSceltaJr.LevigatiPiani
                txt = "glavigati (SLK), piani, corrispondente al parametro 0.5"
            Case QSceltaJr.ZonaConArg
                txt = "zone con presenza di materiali argillosi, corrispondente al parametro 1"
            Case QSceltaJr.RocciaFratt
                txt = "zona di roccia fratturata, assimilabile a ghiaia più sabbia, corrispondente al parametro 1"
            Case Else
                txt = "INDETERMINATO"
        End Select

        QTestoJr = txt
    End Function

    ''' <summary>
    ''' Text for the joint water factor Jw held in q_jw_scelto. Each phrase carries the factor
    ''' exactly as written in the case, for example 0.5 for AcquaNotevole and 0.33 when infill is
    ''' also being washed out. There are six cases, and any other value gives "INDETERMINATO".
    ''' </summary>
    Function QTestoJw() As String
        Dim txt As String = ""

        Select Case q_jw_scelto
            Case QSceltaJw.SenzaA
                txt = "scavo in assenza di acqua o venute ridotte, 5 l/min localizzate, corrispondente al parametro 1"
            Case QSceltaJw.AcquaMediaEDilav
                txt = "venute d'acqua medie o pressione occasionale nei giunti con dilavamento del materiale di riempimento, corrispondente al parametro 0.66"
            Case QSceltaJw.AcquaNotevole
                txt = "venute d'acqua notevoli o pressione elevata in giunti senza riempimenti, corrispondente al parametro 0.5"
            Case QSceltaJw.AcquaNotevoleEDilav
                txt = "venute d'acqua notevoli o pressione elevata, dilavamento del materiale di riempimento, corrispondente al parametro 0.33"
            Case QSceltaJw.AcEccezzInPiu
                txt = "venute d'acqua eccezzionali o pressione d'acqua che decresce col tempo, corrispondente al parametro 1.5"
            Case QSceltaJw.AcEccInMeno
                txt = "venute d'acqua eccezzionali o pressione d'acqua che non tende a decrescere nel tempo, corrispondente al parametro 0.55"
            Case Else
                txt = "INDETERMINATO"
        End Select

        QTestoJw = txt
    End Function

    ''' <summary>
    ''' Text for the stress reduction factor SRF. Only four of the choices are handled: 10, 5, 2.5
    ''' and 1. Anything else stored in q_srf_scelto prints "INDETERMINATO".
    ''' </summary>
    Function QTestoSRF() As String
        Dim txt As String = ""

        Select Case q_srf_scelto
            Case QSceltaSRF.RocciaScioltConArg
                txt = "roccia sciolta con fratture riempite di argille, corrispondente al parametro 10"
            Case QSceltaSRF.RocciaSciolt
                txt = "roccia sciolta con fratture aperte, corrispondente al parametro 5"
            Case QSceltaSRF.BassaCop
                txt = "condizione di bassa copertura (< 50 m) con argille nelle fratture, corrispondente al parametro 2.5"
            Case QSceltaSRF.RocciaFratt
                txt = "roccia con fratture serrate e condizioni medie di carico litostatico, corrispondente al parametro 1"
            Case Else
                txt = "INDETERMINATO"
        End Select

        QTestoSRF = txt
    End Function

    ''' <summary>
    ''' Describes the RQD used in the Q section. A positive q_jv means the RQD was derived from a Jv
    ''' the user entered, so Jv is quoted as well. Zero or a negative value is taken to mean no Jv,
    ''' and only the RQD and its quality class are shown. For example, q_rqd = 75 with q_jv = 10
    ''' gives " qualità &lt;class&gt;, pari a 75%, ricavato da jv immesso pari a 10", where the
    ''' class comes from RQDqualità(75).
    ''' </summary>
    Function QTestoRQD() As String
        Dim txt As String = ""

        If q_jv > 0 Then
            ' The placeholders are filled out of argument order: {2} is the quality class from
            ' RQDqualità, {0} the RQD and {1} Jv. Adding an argument means renumbering with care.
            txt = String.Format(" qualità {2}, pari a {0}%, ricavato da jv immesso pari a {1}", q_rqd, q_jv, RQDqualità(q_rqd))
        Else
            txt = String.Format("qualità {1}, pari a {0}%", q_rqd, RQDqualità(q_rqd))
        End If

        QTestoRQD = txt
    End Function

#End Region

#Region "Disegniper relazioni"

    ''' <summary>
    ''' Renders the report header to a JPEG file nf that is lar pixels wide and a quarter as tall.
    ''' It asks DisegnaIntestazione to lay the header out in millimetres across the bitmap's
    ''' physical width. RelazioneTotale calls it with 650, which gives a 650 × 162 bitmap, or about
    ''' 172 × 43 mm at 96 dpi. That is enough for the 42 mm-tall layout drawn below.
    ''' </summary>
    Sub SalvaDisegnoIntestazione(ByVal nf As String, ByVal lar As Integer)
        ' The Double result of lar / 4 is narrowed to Integer with round-half-to-even, so 650 / 4
        ' = 162.5 becomes 162 rather than 163.
        Dim hei As Integer = lar / 4
        Dim bmp As New Bitmap(lar, hei)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' The pixels of a new bitmap start out fully transparent, and JPEG has no alpha channel.
        ' Clearing to white first makes the unpainted areas come out white in the saved file.
        g.Clear(Color.White)

        ' Converts the pixel width into millimetres for the page width, because
        ' DisegnaIntestazione switches the Graphics to millimetre units. At 96 dpi, 650 × 25.4 /
        ' 96 ≈ 171.98 mm, close to the 171 mm default that is used when the caller gives no width.
        DisegnaIntestazione(g, lar * 25.4! / g.DpiX())
        ' The Graphics object is released before the bitmap is saved and disposed. Both GDI+
        ' objects are freed here rather than left to the finaliser.
        g.Dispose()

        bmp.Save(nf, Imaging.ImageFormat.Jpeg)
        bmp.Dispose()
    End Sub


    ''' <summary>
    ''' Draws the header block in millimetres. Top left is a 30 mm square logo box. To its right is
    ''' a data box pag_lar − 34 mm wide (137 mm at the default 171) holding six text rows. Below
    ''' each sits a strip one third as tall: 10 mm for a small logo on the left and for software
    ''' credits on the right. The two rows of boxes are separated by 2 mm gaps, so the whole block
    ''' is 42 mm tall.
    ''' </summary>
    Sub DisegnaIntestazione(ByVal g As Graphics, Optional ByVal pag_lar As Single = 171)
        ' After this, every coordinate, pen width and font size below is in millimetres,
        ' independent of the target's resolution.
        g.PageUnit = GraphicsUnit.Millimeter
        g.PageScale = 1.0F

        Dim rct1 As New RectangleF(0, 0, 30, 30) ' logo
        ' rct2's width subtracts the logo width plus 4 mm: 2 mm for the gap and 2 mm of right
        ' margin. With pag_lar = 171 it runs from x = 32 to x = 169.
        Dim rct2 As New RectangleF(rct1.Right + 2.0F, rct1.Top, pag_lar - rct1.Width - 4, rct1.Height)
        Dim rct3 As New RectangleF(rct1.Left, rct1.Bottom + 2.0F, rct1.Width, rct1.Height / 3)
        Dim rct4 As New RectangleF(rct2.Left, rct2.Bottom + 2.0F, rct2.Width, rct2.Height / 3)

        g.FillRectangle(Brushes.White, rct1)

        ' Uses the user's logo file when dg_filogo points to an existing file. If the file is
        ' missing, or it exists but cannot be loaded as an image, the built-in logo from LogoOmnia
        ' is drawn instead, so the box is never left empty.
        If IO.File.Exists(dg_filogo) Then
            Try
                ' Image.FromFile keeps the file open until the image is disposed. Disposing right
                ' after drawing releases the user's logo file.
                Dim img As Image = Image.FromFile(dg_filogo)
                DisegnaImmagineCentrata(g, img, rct1)
                img.Dispose()
            Catch ex As Exception
                Dim img As Image = LogoOmnia()
                DisegnaImmagineCentrata(g, img, rct1)
                img.Dispose()
            End Try
        Else
            Dim img As Image = LogoOmnia()
            DisegnaImmagineCentrata(g, img, rct1)
            img.Dispose()
        End If

        Dim pen As Pen
        pen = New Pen(Color.Black, 0.2)
        g.DrawRectangle(pen, rct1.Left, rct1.Top, rct1.Width, rct1.Height)
        pen.Dispose()

        pen = New Pen(Color.Black, 0.2)
        g.DrawRectangle(pen, rct2.Left, rct2.Top, rct2.Width, rct2.Height)
        pen.Dispose()

        ' Font height is one eighth of the data box height: 30 / 8 = 3.75 mm. That fits inside
        ' each 5 mm row (30 / 6).
        Dim fnm As New Font("Arial", rct2.Height / 8, FontStyle.Regular, GraphicsUnit.Millimeter)

        pen = New Pen(Color.Black, 0.1)
        pen.DashPattern = New Single() {0.1, 0.2}
        pen.DashStyle = Drawing2D.DashStyle.Custom

        ' With LineLimit and EllipsisCharacter, a value too long for its 5 mm row is cut off with
        ' an ellipsis instead of spilling into the next row's rectangle.
        Dim sfTxt As New StringFormat()
        sfTxt.Alignment = StringAlignment.Near
        sfTxt.LineAlignment = StringAlignment.Near
        sfTxt.FormatFlags = StringFormatFlags.LineLimit
        sfTxt.Trimming = StringTrimming.EllipsisCharacter

        Dim strc As RectangleF

        ' Each of the six data rows gets its own rectangle, offset by k × height / 6, so row k
        ' starts at rct2.Top + 5k mm for k = 0..5.
        strc = New RectangleF(rct2.Left, rct2.Top, rct2.Width, rct2.Height / 6)
        g.DrawString(" Impresa:         " + dg_impresa, fnm, Brushes.Black, strc, sfTxt)

        strc = New RectangleF(rct2.Left, rct2.Top + rct2.Height / 6, rct2.Width, rct2.Height / 6)
        g.DrawString(" Committente:  " + dg_commit, fnm, Brushes.Black, strc, sfTxt)

        strc = New RectangleF(rct2.Left, rct2.Top + rct2.Height * 2 / 6, rct2.Width, rct2.Height / 6)
        g.DrawString(" Località sito:   " + dg_locsito, fnm, Brushes.Black, strc, sfTxt)

        strc = New RectangleF(rct2.Left, rct2.Top + rct2.Height * 3 / 6, rct2.Width, rct2.Height / 6)
        ' ToLongDateString uses the current culture's long date pattern, so the header date
        ' follows the machine's regional settings.
        g.DrawString(" Data rilievo:    " + dg_dataril.ToLongDateString(), fnm, Brushes.Black, strc, sfTxt)

        strc = New RectangleF(rct2.Left, rct2.Top + rct2.Height * 4 / 6, rct2.Width, rct2.Height / 6)
        g.DrawString(" Operatore:      " + dg_oper, fnm, Brushes.Black, strc, sfTxt)

        strc = New RectangleF(rct2.Left, rct2.Top + rct2.Height * 5 / 6, rct2.Width, rct2.Height / 6)
        g.DrawString(" Caratteristiche del sito: " + dg_caratt, fnm, Brushes.Black, strc, sfTxt)

        fnm.Dispose()
        pen.Dispose()

        pen = New Pen(Color.Black, 0.2)
        ' The small logo is centred in the 30 × 10 mm strip under the main logo, and its frame is
        ' drawn afterwards so it lies on top.
        Dim img2 As Image = LogoOmniaPiccolo()
        DisegnaImmagineCentrata(g, img2, rct3)
        img2.Dispose()
        pen.Dispose()
        pen = New Pen(Color.Black, 0.2)
        g.DrawRectangle(pen, rct3.Left, rct3.Top, rct3.Width, rct3.Height)
        pen.Dispose()

        pen = New Pen(Color.Black, 0.2)
        g.DrawRectangle(pen, rct4.Left, rct4.Top, rct4.Width, rct4.Height)
        pen.Dispose()

        ' Credits font is one third of the 10 mm strip (≈ 3.33 mm), so the two lines split by
        ' vbCrLf fit in the box.
        fnm = New Font("Times new roman", rct4.Height / 3, FontStyle.Regular, GraphicsUnit.Millimeter)

        g.DrawString(" Software: IS GeoRocce" & vbCrLf & " di Studio Esempio srl, Via Esempio 1, 00000 Città - 000 0000000 - www.studio-esempio.example", fnm, Brushes.DarkGreen, rct4, sfTxt)

        fnm.Dispose()
    End Sub

    ''' <summary>
    ''' Produces the slope-and-trajectories figure for the rockfall section. It builds a CadDisegno
    ''' at scale 0.1, layers the slope, block, barriers and trajectories, rasterises the drawing
    ''' through Cad.ImmagineBitmap with a size argument of 600, and saves it as JPEG to nf. tiptr is
    ''' passed straight to DisegnaTraiettorie; RelazioneCadutaMassi calls this with 3.
    ''' </summary>
    Sub SalvaDisegnoCadutaMassi(ByVal nf As String, ByVal tiptr As Integer)
        Dim cdg As New CadDisegno
        cdg.ImpostaScala(0.1, 0, 0)

        ' The drawing calls run from background to foreground: slope profile, block, barriers,
        ' then trajectories. Reordering them changes which elements cover which in the image.
        DisegnaVersante(cdg, -1, False, True)
        DisegnaMasso(cdg, False, -1)
        DisegnaBarriera(cdg, False, False)
        DisegnaTraiettorie(cdg, tiptr)

        Dim img As Image = Cad.ImmagineBitmap(cdg, 600)
        img.Save(nf, Imaging.ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Saves one rockfall chart. The four flags go straight to DisegnaGrafici. RelazioneCadutaMassi
    ''' sets exactly one of them per call (energy, velocity or height) to get three separate images.
    ''' </summary>
    Sub SalvaDisegnoGrafici(ByVal nf As String, ByVal ene As Boolean, ByVal vel As Boolean, ByVal hpr As Boolean, ByVal ntr As Boolean)
        Dim cdg As New CadDisegno
        cdg.ImpostaScala(0.1, 0, 0)

        DisegnaGrafici(cdg, ene, vel, hpr, ntr)

        Dim img As Image = Cad.ImmagineBitmap(cdg, 600)
        img.Save(nf, Imaging.ImageFormat.Jpeg)
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the planar-sliding sketch for RelazioneStabilita2D, using the same CadDisegno setup,
    ''' scale and raster size as the rockfall drawings. DisegnaStab2D receives a fixed set of flags.
    ''' </summary>
    Sub SalvaDisegnoStabilita2D(ByVal nf As String)
        Dim cdg As New CadDisegno
        cdg.ImpostaScala(0.1, 0, 0)

        DisegnaStab2D(cdg, True, True, True, False)

        Dim img As Image = Cad.ImmagineBitmap(cdg, 600)
        img.Save(nf, Imaging.ImageFormat.Jpeg)
        img.Dispose()
    End Sub

#End Region


    ''' <summary>
    ''' Short upper-case label for how a simulated trajectory stopped, printed in the "t.a." column
    ''' of the rockfall summary table.
    ''' </summary>
    Function TestoArresto(ByVal ta As GeoCadutaMassi2D.TipoArresto) As String
        Select Case ta
            Case GeoCadutaMassi2D.TipoArresto.EsecuzioneErrore
                Return "ERRORE"
            Case GeoCadutaMassi2D.TipoArresto.EnergiaTrasversaleInsufficiente
                Return "ENERGIA MIN"
            Case GeoCadutaMassi2D.TipoArresto.ModuloVelocitàInsufficiente
                Return "VELOCITA' MIN"
            Case GeoCadutaMassi2D.TipoArresto.RaggiuntoLimiteAreaAnalisi
                Return "LIMITI AREA ANALISI"
            Case GeoCadutaMassi2D.TipoArresto.RaggiuntoMinimoAltezza
                Return "MASSO IN BUCA"
            Case GeoCadutaMassi2D.TipoArresto.SuperamentoTempoMaxConsentito
                Return "SUPERATO TEMPO MAX"
            Case GeoCadutaMassi2D.TipoArresto.SuperamentoNumeroMaxEventi
                Return "SUPERATO MAX NUMERO EVENTI"
            ' A stop type that is not listed leaves the table cell empty rather than raising an
            ' error.
            Case Else
                Return String.Empty
        End Select
    End Function


    ''' <summary>
    ''' Builds the full report into a new RelRelazione and returns it. The caller owns the result,
    ''' and nothing here keeps a reference to it.
    ''' </summary>
    Function CreaRelazioneTotale() As MideVan.RelRelazione
        Dim rel As New RelRelazione
        RelazioneTotale(rel)
        Return rel
    End Function

    ''' <summary>
    ''' Fills rl with the whole report. Every Rel element is given rl in its constructor and is not
    ''' added anywhere else, so the order of creation below is the order in the document. The
    ''' sequence is: header image, title, optional demo notice, survey paragraph, classifications
    ''' (rel_2), joints (rel_3), seismic data, planar sliding (rel_7), wedge (rel_5) and rockfall
    ''' (rel_6).
    ''' </summary>
    Sub RelazioneTotale(ByVal rl As RelRelazione)
        Dim nf As String
        Dim im As RelEImmagine
        Dim pg As RelEParagrafo

        ' GetTempFileName creates an empty file with a unique name, and SalvaDisegnoIntestazione
        ' then overwrites it with the JPEG. The image element refers to that path.
        nf = IO.Path.GetTempFileName
        SalvaDisegnoIntestazione(nf, 650)
        im = New RelEImmagine(nf, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

        ' This is the only level-1 title. Every section added below uses level 2.
        Dim tl As New RelETitolo("- Relazione -", 1, rl)

        ' Demo builds get a red notice paragraph directly under the title.
        If g_dp.DemoAttiva Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci("                 - Versione Demo -", New RelStileTes(Color.Red, True, True))
        End If

        ' One paragraph assembled from several Inserisci calls. It reads dg_dataril, dg_locsito,
        ' dg_oper and dg_commit as stored, with no check for empty values.
        pg = New RelEParagrafo(rl)
        pg.Inserisci("In data ")
        pg.Inserisci(dg_dataril.ToLongDateString)
        pg.Inserisci(" è stato eseguito il rilievo dell'ammasso roccioso situato a ")
        pg.Inserisci(dg_locsito)
        pg.Inserisci(" da parte dell'operatore ")
        pg.Inserisci(dg_oper)
        pg.Inserisci(" per conto del committente ")
        pg.Inserisci(dg_commit + ".")

        ' "non definite" acts as the value meaning no site notes were given; any other text,
        ' including an empty string, is appended.
        If dg_caratt <> "non definite" Then
            pg.Inserisci(" Sono anche state annotate le seguenti caratteriistiche del sito in esame: " + dg_caratt)
        End If

        ' With rel_2 set, the report first lists the computed classifications by name and then
        ' appends each detailed section. When none are computed, a single sentence says so.
        If rel_2 Then
            ' Or is not short-circuit in VB, so all nine flags are evaluated. They are plain
            ' Boolean reads, so this has no side effects.
            If rmr_compilato Or rmr89_compilato Or q_compilato Or gsi_compilato Or deere_compilato Or wick_compilato Or roma_compilato Or jek_compilato Or rob_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci("Utilizzando i dati del rilievo, sono state eseguite le seguenti classificazioni:")
            Else
                pg = New RelEParagrafo(rl)
                pg.Inserisci("Non sono state eseguite classificazioni  dell'ammasso roccioso in esame.")
            End If

            ' Each computed classification gets a one-line bullet paragraph. The list order
            ' matches the order of the detailed sections that follow.
            If rmr_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""RMR '76"" (Rock Mass Rating, Bieniawsky (1976))")
            End If
            If rmr89_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""RMR '89"" (Rock Mass Rating, Bieniawsky (1989))")
            End If
            If q_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""Q"" (Quality, Barton (1979))")
            End If
            If gsi_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""GSI"" (Geological Strength Index)")
            End If
            If deere_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""RQD"" (Rock Quality Designation, Deere (1964))")
            End If
            If wick_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""RSR"" (Rock Structure Rating, Wickhman (1972))")
            End If
            If roma_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""SMR"" (Slope Mass Rating, Romana (1985))")
            End If
            If jek_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""n - RMRc"" (Jasarevic & Kovacevic)")
            End If
            If rob_compilato Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci(" - ""SRMR"" (Robertson)")
            End If


            ' The detailed sections follow the same order and the same *_compilato flags as the
            ' bullet list, so the list and the sections stay consistent.
            If rmr_compilato Then RelazioneRMR(rl)
            If rmr89_compilato Then RelazioneRMR89(rl)
            If q_compilato Then RelazioneQ(rl)
            If gsi_compilato Then RelazioneGSI(rl)
            If deere_compilato Then RelazioneDEERE(rl)
            If wick_compilato Then RelazioneWICK(rl)
            If roma_compilato Then RelazioneROMA(rl)
            If jek_compilato Then RelazioneJEK(rl)
            If rob_compilato Then RelazioneROB(rl)

        End If

        ' The joints section is added when joint planes exist or a slope face is set (fronte_ok).
        ' With only fronte_ok, RelazioneGiaciture skips its own table and stereonets and may add
        ' just the density figure and the Markland tests.
        If rel_3 Then
            If g_numgia > 0 Or fronte_ok Then
                RelazioneGiaciture(rl)
            End If
        End If
        ' The seismic parameters depend only on SSM1_Si, not on any rel_ flag. They come before
        ' the stability sections, whose kv+/kv- safety factors they explain.
        If SSM1_Si Then
            RelazioneSisma(rl)
        End If

        ' Each stability and rockfall call has its own guard (st2d_SI, stc_metodo with nonzero
        ' friction, cm_usato), so a set rel_ flag can still add nothing.
        If rel_7 Then
            RelazioneStabilita2D(rl)
        End If

        If rel_5 Then
            RelazioneCuneo3D(rl)
        End If

        If rel_6 Then
            RelazioneCadutaMassi(rl)
        End If

    End Sub

    ''' <summary>
    ''' RMR '76 section: one bullet per parameter P1–P6 taken from the RMRTesto* lookups, followed
    ''' by the total and its class. Every bullet reads the rmr_p*_scelto choices directly, so the
    ''' section reflects the form's current state rather than a saved copy.
    ''' </summary>
    Private Sub RelazioneRMR(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice RMR '76, Bieniawski (1976)", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P1 (Resistenza a compressione monoassiale della roccia intatta):  " + RMRTestoP1())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " + RMRTestoP2())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P3 (Spaziatura delle discontinuità):  " + RMRTestoP3())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P4 (Condizioni delle discontinuità):  " + RMRTestoP4())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P5 (Venute d'acqua):  " + RMRTestoP5())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P6 (Effetti della giacitura delle discontinuità rispetto alla direzione di scavo):  " + RMRTestoP6())

        pg = New RelEParagrafo(rl)
        ' rmr_calcolato is concatenated with its default string form, unrounded. The quality text
        ' comes from RMRClasse followed by TestoClasseRMR on the same value.
        pg.Inserisci("e si è pervenuto ad un indice RMR pari a:  " & rmr_calcolato & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseRMR(RMRClasse(rmr_calcolato)))

    End Sub


    ''' <summary>
    ''' RMR '89 section. Unlike '76, P1–P4 are numeric ratings printed together with the measured
    ''' input they came from. P4 is shown with its five sub-ratings v1–v5 and their descriptions,
    ''' and P5–P6 reuse the enum texts. It ends with RMRc and its class, RMRa and RMRb, and the c,
    ''' phi and E values derived from RMRb.
    ''' </summary>
    Private Sub RelazioneRMR89(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice RMR '89, Bieniawski (1989)", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        ' P1 and P2 ratings are rounded to one decimal for display, while sigma c and RQD are
        ' printed as stored. P3 works the other way round: the rating is raw and the spacing is
        ' rounded.
        pg.Inserisci(" - P1 (Resistenza a compressione monoassiale della roccia intatta):  " & Math.Round(rmr89_p1_val, 1).ToString & " (da una Sigma c = " & rmr89_p1_sigma.ToString & " MPa)")
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " & Math.Round(rmr89_p2_val, 1).ToString & " (da un RQD = " & rmr89_p2_rqd.ToString & " %)")
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P3 (Spaziatura delle discontinuità):  " & rmr89_p3_val.ToString & " (da una Spaziatura = " & Math.Round(rmr89_p3_spaz, 1).ToString & " m)")
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P4 (Condizioni delle discontinuità):  " & rmr89_p4_val.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" +  v1 (" & rmr89_p4_v1_txt & ") : " & rmr89_p4_v1_val.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" +  v2 (" & rmr89_p4_v2_txt & ") : " & rmr89_p4_v2_val.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" +  v3 (" & rmr89_p4_v3_txt & ") : " & rmr89_p4_v3_val.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" +  v4 (" & rmr89_p4_v4_txt & ") : " & rmr89_p4_v4_val.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" +  v5 (" & rmr89_p4_v5_txt & ") : " & rmr89_p4_v5_val.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P5 (Venute d'acqua):  " + RMR89TestoP5())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P6 (Effetti della giacitura delle discontinuità rispetto alla direzione di scavo):  " + RMR89TestoP6())

        pg = New RelEParagrafo(rl)
        ' The quality class here is taken from rmrRMRc, while the strength parameters below are
        ' described as derived from RMRb.
        pg.Inserisci("e si è pervenuto ad un indice RMRc pari a:  " & rmrRMRc.ToString & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseRMR(RMRClasse(rmrRMRc)))
        pg = New RelEParagrafo(rl)
        pg.Inserisci("RMRa (asciutto) = " & rmrRMRa.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("RMRb (di base) = " & rmrRMRb.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("Dall'indice RMRb sono stati calcolati: ")
        pg = New RelEParagrafo(rl)
        ' N2 gives two decimals with group separators in the current culture, so 1234.567 prints
        ' as 1,234.57 or 1.234,57 depending on regional settings.
        pg.Inserisci(String.Format(" c = {0:N2} [kPa]", rmr89_coe))
        pg = New RelEParagrafo(rl)
        pg.Inserisci(String.Format(" phi = {0:N2} [°]", rmr89_phi))
        pg = New RelEParagrafo(rl)
        pg.Inserisci(String.Format(" E = {0:N2} [GPa].", rmr89_E))

    End Sub

    ''' <summary>
    ''' Q section: the RQD text first, then Jn, Jr, Ja, Jw and SRF from their lookups, then
    ''' q_calcolato with its class from QClasse and TestoClasseQ.
    ''' </summary>
    Private Sub RelazioneQ(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice Q, Barton (1979)", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - RQD (Indice di recupero percentuale modificato RQD (RockQualityDesignation)):  " + QTestoRQD())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - Jn (Numero di sistemi di discontinuità (Joint Set Number)):  " + QTestoJn())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - Jr (Scabrezza delle discontinuità (Joint Roughnes Number)):  " + QTestoJr())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - Ja (Riempimento e alterazione delle fratture (Joint Alteration Number)):  " + QTestoJa())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - Jw (Condizioni idrauliche (Joint Water Reduction Factor)):  " + QTestoJw())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - SRF (Fattore di riduzione per le condizioni di carico litostatico (Stress Reduction Factor)):  " + QTestoSRF())

        pg = New RelEParagrafo(rl)
        pg.Inserisci("e si è pervenuto ad un indice Q pari a:  " & q_calcolato & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseQ(QClasse(q_calcolato)))

    End Sub

    ''' <summary>
    ''' GSI section, built like the RMR '76 one. P5 is not a user choice here, and the text states a
    ''' fixed rating of 15.
    ''' </summary>
    Private Sub RelazioneGSI(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice GSI", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P1 (Resistenza a compressione monoassiale della roccia intatta):  " + GSITestoP1())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " + GSITestoP2())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P3 (Spaziatura delle discontinuità):  " + GSITestoP3())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P4 (Condizioni delle discontinuità):  " + GSITestoP4())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P5 (Venute d'acqua): parametro fisso pari a 15")
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - P6 (Effetti della giacitura delle discontinuità rispetto alla direzione di scavo):  " + GSITestoP6())

        pg = New RelEParagrafo(rl)
        pg.Inserisci("e si è pervenuto ad un indice GSI pari a:  " & gsi_calcolato & " rispondente a una qualità dell'ammasso roccioso " & TestoClasseGSI(GSIClasse(gsi_calcolato)))

    End Sub

    ''' <summary>
    ''' RQD (Deere) section. If deere_calc_jv is set, the Jv route is reported even when
    ''' deere_calc_sm is also set. Otherwise Sm is used, and with neither flag the RQD is described
    ''' as entered by hand. In all three branches the printed RQD is deere_rqd, while the quality
    ''' class is computed from deere_calcolato.
    ''' </summary>
    Private Sub RelazioneDEERE(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice RQD, Deere (1964)", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        If deere_calc_jv Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" - il parametro RQD è stato ricavato da Jv = " & deere_jv.ToString & " , --> RQD = " & deere_rqd.ToString)
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" - per tale RQD corrisponde una qualità dell'ammasso roccioso " & TestoQualitàRQD(RQDqualità(deere_calcolato)))
        ElseIf deere_calc_sm Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" - il parametro RQD è stato ricavato da Sm = " & deere_sm.ToString & " , --> RQD = " & deere_rqd.ToString)
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" - per tale RQD corrisponde una qualità dell'ammasso roccioso " & TestoQualitàRQD(RQDqualità(deere_calcolato)))
        Else
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" - è stato immesso manualmente un RQD = " & deere_rqd.ToString & " rispondente ad una qualità dell'ammasso roccioso " & TestoQualitàRQD(RQDqualità(deere_calcolato)))
        End If


    End Sub

    ''' <summary>
    ''' RSR section. Every item is a prepared text (wick_*_txt) filled in elsewhere, so this method
    ''' only frames them and prints wick_calcolato unrounded.
    ''' </summary>
    Private Sub RelazioneWICK(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice RSR, Wickham (1972)", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - A (Tipo di roccia : " + wick_A1_txt + ", struttura dell' ammasso : " + wick_A2_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - B ( " + wick_B_txt + " )")
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - C ( " + wick_C_txt + " )")
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - relazione ( " + wick_rel_txt + " )")


        pg = New RelEParagrafo(rl)
        pg.Inserisci("e si è pervenuto ad un indice RSR pari a:  " & wick_calcolato)

    End Sub

    ''' <summary>
    ''' SMR section. Items A1–A5 are not stored separately: they reuse the RMR '76 choices through
    ''' RMRTestoP1–P5, so the text depends on the rmr_p*_scelto values. The computed factors F1–F4
    ''' follow, then the result with its descriptive text.
    ''' </summary>
    Private Sub RelazioneROMA(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice SMR, Romana (1972)", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" Parametri derivati dalla precedente classificazione di Bieniawski : ")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - A1 (Resistenza a compressione monoassiale della roccia intatta):  " + RMRTestoP1())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - A2 (Indice di recupero percentuale modificato RQD (RockQualityDesignation):  " + RMRTestoP2())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - A3 (Spaziatura delle discontinuità):  " + RMRTestoP3())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - A4 (Condizioni delle discontinuità):  " + RMRTestoP4())
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - A5 (Venute d'acqua):  " + RMRTestoP5())

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" Parametri calcolati : ")

        pg = New RelEParagrafo(rl)
        ' F1 is reported with the dip directions of the most unfavourable joint and of the slope
        ' face, both in degrees.
        pg.Inserisci(" - F1 (immersione del giunto più sfavorevole =" & roma_F1_immGiunto.ToString & "°, immersione del fronte della scarpata = " & roma_F1_immFronte.ToString & "°, F1 =  " & roma_F1_valore.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - F2 (inclinazione del giunto più sfavorevole =" & roma_F2_inclGiunto.ToString & "°, F2 =  " & String.Format("{0:N2}", roma_F2_valore))
        pg = New RelEParagrafo(rl)
        ' F3 quotes the joint dip from roma_F2_inclGiunto, the same value shown for F2, together
        ' with the slope inclination.
        pg.Inserisci(" - F3  (inclinazione del giunto più sfavorevole =" & roma_F2_inclGiunto.ToString & "°, inclinazione del versante = " & roma_F3_inclVers.ToString & "°, F3 =  " & roma_F3_valore.ToString & ", orientamento giunti " & roma_F3_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - F4  ( " + roma_F4_txt + " )")

        pg = New RelEParagrafo(rl)
        pg.Inserisci("e si è pervenuto ad un indice SMR pari a:  " & roma_calcolato & " - " & roma_calcolato_txt)

    End Sub


    ''' <summary>
    ''' n-RMRc section. It lists eleven prepared input descriptions (jek_1_txt to jek_11_txt) and
    ''' the index n rounded to two decimals. It then adds either the RMRc block with c, phi and E,
    ''' or a line saying RMRc was not computed, depending on jek_rmrc_ok.
    ''' </summary>
    Private Sub RelazioneJEK(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice n, Jasarevic & Kovacevic", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - resistenza a compressione uniassiale della roccia intatta :   " + jek_1_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - indice point load misurato perpendicolarmente alla discontinuità principale :   " + jek_2_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - indice point load misurato parallelamente alla discontinuità principale :   " + jek_3_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - velocità sismica delle onde longitudinali :   " + jek_4_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - velocità sismica di riferimento (roccia intatta) delle onde longitudinali :   " + jek_5_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - inclinazione della discontinuità più sfavorevole :   " + jek_6_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - venute d'acqua :   " + jek_7_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - indice di recupero percentuale modificato :   " + jek_8_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - numero di giunti per m3 :   " + jek_9_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - spaziatura delle discontinuità :   " + jek_10_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - proprietà dei giunti :   " + jek_11_txt)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("e si è pervenuto ad un indice n pari a:  " & Math.Round(jek_calcolato, 2).ToString)

        ' An empty paragraph serves as a blank spacer line before the RMRc part.
        pg = New RelEParagrafo(rl)
        pg.Inserisci("")
        If jek_rmrc_ok Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci("Si è calcolato anche l'indice RMRc = " & Math.Round(jek_rmrc, 2).ToString & " derivandone le seguenti caratteristiche :")
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" +   C = " & Math.Round(jek_coe, 2).ToString & " kPa")
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" +   Phi = " & Math.Round(jek_phi, 2).ToString & " °")
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" +   E = " & Math.Round(jek_E, 2).ToString & " MPa")
        Else
            pg = New RelEParagrafo(rl)
            pg.Inserisci("Non si è calcolato l'indice RMRc.")

        End If

    End Sub


    ''' <summary>
    ''' SRMR section: four prepared input texts and the index rounded to two decimals. The c, phi
    ''' and class block appears only when rob_CoePhi is set. The sentence about SRMR &lt; 40 is
    ''' fixed text; the branch is chosen by the flag, not by comparing rob_calcolato here.
    ''' </summary>
    Private Sub RelazioneROB(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim tl As New RelETitolo("Relazione sulla classificazione mediante l'indice SRMR, Robertson", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Le scelte dell'utente sono elencate e riassunte nei punti seguenti:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - valore derivato dalla resistenza della roccia intatta :   " + rob_A1_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - valore derivato da Rock Quality Designation Index (Indice RQD):   " + rob_A2_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - valore derivato dalla spaziatura delle discontinuità :   " + rob_A3_txt)
        pg = New RelEParagrafo(rl)
        pg.Inserisci(" - valore derivato dalle condizioni delle discontinuità :   " + rob_A4_txt)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("e si è pervenuto ad un indice SRMR pari a:  " & Math.Round(rob_calcolato, 2).ToString)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("")
        If rob_CoePhi Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci("Essendo l' SRMR < 40 si sono potuti calcolare: ")
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" +   C = " & rob_coe)
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" +   Phi = " & rob_phi)
            pg = New RelEParagrafo(rl)
            pg.Inserisci(" +   classe = " & rob_cls)
        Else
            pg = New RelEParagrafo(rl)
            pg.Inserisci("Essendo l' SRMR > 40 non si sono potuti calcolare c, phi e classe. ")
        End If

    End Sub


    ''' <summary>
    ''' Builds only the joints section, plus the Markland part when rel_4 is set, into a new report.
    ''' </summary>
    Function CreaRelazioneGiaciture() As MideVan.RelRelazione
        Dim rel As New RelRelazione
        RelazioneGiaciture(rel)
        Return rel
    End Function

    ''' <summary>
    ''' Joints section. When g_numgia &gt; 0 it adds the slope-face orientation, a table of every
    ''' joint plane, and two 600 × 600 stereonets (planes with poles, then poles only). The density
    ''' figure depends only on giac_densElab, and the Markland tests only on rel_4, so either can
    ''' appear without the table.
    ''' </summary>
    Private Sub RelazioneGiaciture(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim im As RelEImmagine
        Dim nf As String
        Dim I As Integer

        If g_numgia > 0 Then
            Dim ti As New RelETitolo("Relazione sulla giaciture rilevate", 2, rl)

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Sono stati inseriti i seguenti piani di giacitura con i rispettivi valori di Dip e Dip-direction:")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            pg = New RelEParagrafo(rl)
            ' The face dip and dip direction are formatted with plain {0} and {1}, so they appear
            ' unrounded.
            pg.Inserisci(String.Format(" - Fronte: dip (inclinazione) = {0} ; dipdir (immersione) = {1}", g_dip_fronte, g_dipdir_fronte))


            pg = New RelEParagrafo(rl)
            pg.Inserisci("")

            ' The header row is built cell by cell; each header cell creates its own style before
            ' the grey background is set.
            Dim t As New RelETabella(rl)
            Dim r As New RelTabRiga(t)
            Dim c As RelTabCella

            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Indice")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Nome Piano")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Dip")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Dip-direction")
            ' One row per plane, numbered from 1. Dip and dip direction are shown with one
            ' decimal. The loop reads g_nome, g_dip and g_dipdir up to index g_numgia − 1, so
            ' those arrays must hold at least that many entries.
            For I = 0 To g_numgia - 1
                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.Inserisci(String.Format("{0:N0}", I + 1))
                c = New RelTabCella(r)
                c.Inserisci(g_nome(I))
                c = New RelTabCella(r)
                c.Inserisci(String.Format("{0:N1}", g_dip(I)))
                c = New RelTabCella(r)
                c.Inserisci(String.Format("{0:N1}", g_dipdir(I)))
            Next

            pg = New RelEParagrafo(rl)
            ' The caption mentions Fig.4 when the first Markland friction angle is positive.
            ' RelazioneMarkland uses the same test, but it also needs fronte_ok and, from here,
            ' rel_4.
            If g_attrito_markI(0) > 0 Then
                pg.Inserisci("Stereogramma ottenuto con giaciture e poli (Fig.1-2), percentuale di densità ricavata(Fig.3) e Test di Markland(Fig.4): ")
            Else
                pg.Inserisci("Stereogramma ottenuto con giaciture e poli (Fig.1-2) e percentuale di densità ricavata(Fig.3): ")
            End If

            nf = IO.Path.GetTempFileName
            SalvaDisegnoGiaciture(nf, 600, 600)
            im = New RelEImmagine(nf, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            pg = New RelEParagrafo(rl)
            pg.Inserisci("( Figura 1 - stereogramma polare con piani e poli. )")

            nf = IO.Path.GetTempFileName
            SalvaDisegnoPoli(nf, 600, 600)
            im = New RelEImmagine(nf, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            pg = New RelEParagrafo(rl)
            pg.Inserisci("( Figura 2 - stereogramma polare con poli. )")

        End If

        ' This block sits outside the g_numgia check, so a density figure can appear with no plane
        ' table before it.
        If giac_densElab Then
            nf = IO.Path.GetTempFileName
            SalvaDisegnoDensita(nf, 600, 600)
            im = New RelEImmagine(nf, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            pg = New RelEParagrafo(rl)
            pg.Inserisci("( Figura 3 - rappresentazione poli in % di densità. )")
        End If

        If rel_4 Then
            RelazioneMarkland(rl)
        End If


    End Sub


    Function CreaRelazioneMarkland() As MideVan.RelRelazione
        Dim rel As New RelRelazione
        RelazioneMarkland(rel)
        Return rel
    End Function

    ''' <summary>
    ''' One sub-section per Markland test, with a title, a 600 × 600 figure for test I, a caption
    ''' and a four-line legend: mean friction angle, face, and the first and second discontinuity.
    ''' Nothing is written unless the face is defined and the first friction angle is positive.
    ''' </summary>
    Public Sub RelazioneMarkland(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim im As RelEImmagine
        Dim nf As String
        Dim I As Integer

        If fronte_ok = True And g_attrito_markI(0) > 0 Then
            ' Runs g_dip_markI_num times, indexing the friction, D1 and D2 arrays with I. Each
            ' array needs at least that many entries.
            For I = 0 To g_dip_markI_num - 1
                Dim tl As New RelETitolo("Test di Markland n° " + (I + 1).ToString, 2, rl)
                nf = IO.Path.GetTempFileName
                SalvaDisegnoMarkland(nf, 600, 600, I)
                im = New RelEImmagine(nf, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
                pg = New RelEParagrafo(rl)
                pg.Inserisci("( Figura 4_" + (I + 1).ToString + " - schematizzazione del test di Markland n°" + (I + 1).ToString() + ")")

                pg = New RelEParagrafo(rl)
                pg.Inserisci("-")
                ' The legend symbols are styled text runs in orange, black, red and blue. "f" is
                ' set in the Greek character type, while the other labels use the predefined type.
                pg.Inserisci(" f", New RelStileTes(Color.Orange, RelStileTes.RelCarTipo.Greco, RelStileTes.RelPosTesto.Normale, False, True))
                pg.Inserisci(":")
                pg.Inserisci(String.Format(" - angolo di attrito medio fra le discontinuità meccaniche = {0}°", g_attrito_markI(I)))
                pg = New RelEParagrafo(rl)
                pg.Inserisci("-")
                pg.Inserisci("Fr", New RelStileTes(Color.Black, RelStileTes.RelCarTipo.PreDef, RelStileTes.RelPosTesto.Normale, False, True))
                pg.Inserisci(":")
                pg.Inserisci(String.Format(" - Fronte: dip (inclinazione) = {0}° ; dipdir (immersione) = {1}°", g_dip_fronte, g_dipdir_fronte))
                pg = New RelEParagrafo(rl)
                pg.Inserisci("-")
                pg.Inserisci("D1", New RelStileTes(Color.Red, RelStileTes.RelCarTipo.PreDef, RelStileTes.RelPosTesto.Normale, False, True))
                pg.Inserisci(":")
                pg.Inserisci(String.Format(" - prima discontinuità: dip = {0}° ; dip-dir = {1}°", g_dip_markI_1(I), g_dipdir_markI_1(I)))
                pg = New RelEParagrafo(rl)
                pg.Inserisci("-")
                pg.Inserisci("D2", New RelStileTes(Color.Blue, RelStileTes.RelCarTipo.PreDef, RelStileTes.RelPosTesto.Normale, False, True))
                pg.Inserisci(":")
                pg.Inserisci(String.Format(" - seconda discontinuità: dip = {0}° ; dipdir = {1}°", g_dip_markI_2(I), g_dipdir_markI_2(I)))
            Next ' ncicli 
        End If


    End Sub

    ''' <summary>
    ''' Builds only the rock wedge section into a new report.
    ''' </summary>
    Function CreaRelazioneCuneo3D() As MideVan.RelRelazione
        Dim rel As New RelRelazione
        RelazioneCuneo3D(rel)
        Return rel
    End Function

    ''' <summary>
    ''' Wedge section, branching on stc_metodo. 0 is the simplified method (a single friction angle,
    ''' FS and volume). 1 is the complete method (per-plane friction and cohesion, unit weights, tie
    ''' rods, forces and up to five load scenarios). Any other value adds nothing. Both branches
    ''' give up silently when the friction they need is zero.
    ''' </summary>
    Sub RelazioneCuneo3D(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo
        Dim im As RelEImmagine
        Dim t As RelETabella
        Dim c As RelTabCella
        Dim ti As RelETitolo
        Dim r As RelTabRiga
        Dim h, i, li As Integer
        Dim txt As String

        ' For the simplified method, a friction angle of exactly zero means no strength was
        ' entered, and the section is skipped entirely.
        If stc_metodo = 0 Then
            ' procedo solo se ho una resistenza
            If stc_phi = 0 Then Exit Sub

            ti = New RelETitolo("Relazione sulla stabilità del Cuneo di Roccia", 2, rl)

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Per valutare il fattore di sicurezza del blocco e' stato scelto il ")
            pg.Inserisci("""Metodo Semplificato""", New RelStileTes(True, True))
            pg.Inserisci(" inserendo i seguenti valori:")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("geometrie :", New RelStileTes(True, True))

            t = New RelETabella(rl)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("descr. Piani")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Dip")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Dip-direction")
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("Js", New RelStileTes(False, True))
            c.Inserisci(" (piano superiore)")
            c = New RelTabCella(r)
            c.Inserisci(stc_js_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_js_dipdir.ToString)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("Jfr", New RelStileTes(False, True))
            c.Inserisci(" (fronte)")
            c = New RelTabCella(r)
            c.Inserisci(stc_jfr_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_jfr_dipdir.ToString)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("J1", New RelStileTes(False, True))
            c.Inserisci(" (prima discontinuità)")
            c = New RelTabCella(r)
            c.Inserisci(stc_j1_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_j1_dipdir.ToString)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("J2", New RelStileTes(False, True))
            c.Inserisci(" (seconda discontinuità)")
            c = New RelTabCella(r)
            c.Inserisci(stc_j2_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_j2_dipdir.ToString)

            pg = New RelEParagrafo(rl)
            pg.Inserisci("H", New RelStileTes(False, True))
            ' stc_H is stored in centimetres and printed in metres, so 1250 is shown as 12.5 m.
            pg.Inserisci(" = " + (stc_H / 100.0).ToString + " m (altezza del fronte presa rispetto alla discontinuità J1)")

            '    --> stereo 3d
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            ' The four wedge pictures are read from fixed file names in the working folder,
            ' g_dp.DirLavoro. This method does not create them; they must already exist when the
            ' report is built.
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_3D.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            ' --> foto fronte
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_Fronte.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            ' --> foto lato
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_Lato.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            ' --> foto sopra
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_Sopra.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

            pg = New RelEParagrafo(rl)
            pg.Inserisci("resistenze :", New RelStileTes(True, False))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("- phi = " + (stc_phi).ToString + "° (angolo di attrito medio su entrambi i piani di base)")


            pg = New RelEParagrafo(rl)
            pg.Inserisci("risultati :", New RelStileTes(True, False))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_sempl, 3).ToString, New RelStileTes(False, True))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("- volume blocco = " + Math.Round(stc_volume, 2).ToString + " mc")

        ElseIf stc_metodo = 1 Then


            ' procedo solo se ho una resistenze
            If stc_j1_phi = 0 Or stc_j2_phi = 0 Then Exit Sub

            ' The complete method reaches this point only when J1 and J2 both have nonzero
            ' friction. Because the guard uses Or, one zero angle is enough to skip the whole
            ' section.
            ti = New RelETitolo("Relazione sulla stabilità del Cuneo di Roccia", 2, rl)

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Per valutare il fattore di sicurezza del blocco e' stato scelto il ")
            pg.Inserisci("""Metodo Completo""", New RelStileTes(True, True))
            pg.Inserisci(" inserendo i seguenti valori:")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("geometrie :", New RelStileTes(True, False))

            t = New RelETabella(rl)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("descr. Piani", New RelStileTes(True, True))
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Dip", New RelStileTes(True, True))
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Dip-direction", New RelStileTes(True, True))
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("Js", New RelStileTes(False, True))
            c.Inserisci(" (piano superiore)")
            c = New RelTabCella(r)
            c.Inserisci(stc_js_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_js_dipdir.ToString)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("Jfr", New RelStileTes(False, True))
            c.Inserisci(" (fronte)")
            c = New RelTabCella(r)
            c.Inserisci(stc_jfr_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_jfr_dipdir.ToString)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("J1", New RelStileTes(False, True))
            c.Inserisci(" (prima discontinuità)")
            c = New RelTabCella(r)
            c.Inserisci(stc_j1_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_j1_dipdir.ToString)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci("J2", New RelStileTes(False, True))
            c.Inserisci(" (seconda discontinuità)")
            c = New RelTabCella(r)
            c.Inserisci(stc_j2_dip.ToString)
            c = New RelTabCella(r)
            c.Inserisci(stc_j2_dipdir.ToString)

            ' The tension crack Jtr gets a table row, and later its distance D, only when
            ' stc_jtr_presente is 1; other values are treated as absent.
            If stc_jtr_presente = 1 Then
                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.Inserisci("Jtr", New RelStileTes(False, True))
                c.Inserisci(" (giunto di trazione)")
                c = New RelTabCella(r)
                c.Inserisci(stc_jtr_dip.ToString)
                c = New RelTabCella(r)
                c.Inserisci(stc_jtr_dipdir.ToString)
            End If

            pg = New RelEParagrafo(rl)
            pg.Inserisci("H", New RelStileTes(False, True))
            pg.Inserisci(" = " + (stc_H / 100.0).ToString + " m (altezza del fronte presa rispetto alla discontinuità J1)")

            If stc_jtr_presente = 1 Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci("D", New RelStileTes(False, True))
                ' stc_D is also stored in centimetres; for example, 300 is shown as 3 m.
                pg.Inserisci(" = " + (stc_D / 100.0).ToString + " m (distanza del giunto di trazione dal ciglio del versante (lungo J1))")
            End If

            '    --> stereo 3d
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_3D.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            ' --> foto fronte
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_Fronte.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            ' --> foto lato
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_Lato.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)
            ' --> foto sopra
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")
            im = New RelEImmagine(g_dp.DirLavoro + "\IS_Gr_Sopra.jpg.tmp", RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

            pg = New RelEParagrafo(rl)
            pg.Inserisci("resistenze :", New RelStileTes(True, False))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("- phi j1 = " + (stc_j1_phi).ToString + "° (angolo di attrito lungo j1)")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- phi j2 = " + (stc_j2_phi).ToString + "° (angolo di attrito lungo j2)")

            pg = New RelEParagrafo(rl)
            ' Cohesion and unit weights are printed in the stored units, daN/cm² and daN/cm³,
            ' without conversion.
            pg.Inserisci("- c' j1 = " + (stc_j1_coe).ToString + " daN/cmq (coesione lungo j1)")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- c' j2 = " + (stc_j2_coe).ToString + " daN/cmq (coesione lungo j2)")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("- gr = " + (stc_gr).ToString + " daN/cmc (peso di volume della roccia)")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- gw = " + (stc_gw).ToString + " daN/cmc (peso di volume dell' acqua)")

            ' The tie-rod table is added only when stc_tir_num > 0. Each row reads the stc_tir_*
            ' arrays at indices 0 to stc_tir_num − 1, with positions in cm and intensity in daN.
            If stc_tir_num > 0 Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci("tiranti :", New RelStileTes(True, False))

                t = New RelETabella(rl)
                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("tir.", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("X [cm]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("Y [cm]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("dip [°]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("dip-dir [°]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("intensità [daN]", New RelStileTes(True, True))
                For h = 0 To stc_tir_num - 1
                    r = New RelTabRiga(t)
                    c = New RelTabCella(r)
                    c.Inserisci((h + 1).ToString, New RelStileTes(True, False))
                    c = New RelTabCella(r)
                    c.Inserisci(stc_tir_x(h).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_tir_y(h).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_tir_dip(h).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_tir_dipdir(h).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_tir_int(h).ToString)
                Next
            End If

            ' The external forces table has the same layout as the tie-rod table, driven by
            ' stc_foe_num and the stc_foe_* arrays.
            If stc_foe_num > 0 Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci("forze :", New RelStileTes(True, False))

                t = New RelETabella(rl)
                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("forza", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("X [cm]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("Y [cm]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("dip [°]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("dip-dir [°]", New RelStileTes(True, True))
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("intensità [daN]", New RelStileTes(True, True))
                For i = 0 To stc_foe_num - 1
                    r = New RelTabRiga(t)
                    c = New RelTabCella(r)
                    c.Inserisci((i + 1).ToString, New RelStileTes(True, False))
                    c = New RelTabCella(r)
                    c.Inserisci(stc_foe_x(i).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_foe_y(i).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_foe_dip(i).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_foe_dipdir(i).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(stc_foe_int(i).ToString)
                Next
            End If

            pg = New RelEParagrafo(rl)
            pg.Inserisci("risultati :", New RelStileTes(True, False))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("sono stati calcolati in automatico i fattori di sicurezza relativi alle seguenti possibili situazioni :")
            ' li numbers only the scenarios that are printed. If just scenarios 2 and 3 are
            ' enabled, they appear as 1) and 2), so the printed numbers do not identify the
            ' scenario kind.
            li = 0
            If stc_fs_compl_1_ok Then
                li += 1
                pg = New RelEParagrafo(rl)
                pg.Inserisci(li.ToString + ") CON ACQUA nel giunto di trazione, lungo piano di scivolamento e CON FORZE (tiranti,forze esterne) :", New RelStileTes(True, False))
                pg = New RelEParagrafo(rl)
                ' A safety factor equal to or above st3d_coeff_fsmin is printed in the normal
                ' style, and one below it in red. Equality counts as passing here.
                If stc_fs_compl_1 >= st3d_coeff_fsmin Then

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_1, 3).ToString, New RelStileTes(False, True))
                Else

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_1, 3).ToString, New RelStileTes(Color.Red, False, True))
                End If
                ' With seismic analysis on, two more lines follow for vertical acceleration upward
                ' (kv+) and downward (kv−). Each is coloured by the same threshold.
                If SSM1_Si Then

                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_1_ssmSU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_1_ssmSU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_1_ssmSU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_1_ssmGIU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_1_ssmGIU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_1_ssmGIU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                End If
            End If
            ' Scenario 2: water only in the joint and no tie rods or forces. The layout and
            ' colouring match scenario 1.
            If stc_fs_compl_2_ok Then
                li += 1
                pg = New RelEParagrafo(rl)
                pg.Inserisci(li.ToString + ") CON ACQUA nel SOLO giunto e SENZA FORZE (tiranti,forze esterne) :", New RelStileTes(True, False))
                pg = New RelEParagrafo(rl)
                If stc_fs_compl_2 >= st3d_coeff_fsmin Then

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_2, 3).ToString, New RelStileTes(False, True))
                Else

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_2, 3).ToString, New RelStileTes(Color.Red, False, True))
                End If
                If SSM1_Si Then

                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_2_ssmSU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_2_ssmSU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_2_ssmSU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_2_ssmGIU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_2_ssmGIU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_2_ssmGIU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                End If
            End If
            ' Scenario 3: dry and unloaded, same layout.
            If stc_fs_compl_3_ok Then
                li += 1
                pg = New RelEParagrafo(rl)
                pg.Inserisci(li.ToString + ") SENZA ACQUA e SENZA FORZE (tiranti,forze esterne) :", New RelStileTes(True, False))
                pg = New RelEParagrafo(rl)
                If stc_fs_compl_3 >= st3d_coeff_fsmin Then

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_3, 3).ToString, New RelStileTes(False, True))
                Else

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_3, 3).ToString, New RelStileTes(Color.Red, False, True))
                End If
                If SSM1_Si Then

                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_3_ssmSU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_3_ssmSU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_3_ssmSU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_3_ssmGIU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_3_ssmGIU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_3_ssmGIU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                End If
            End If
            ' Scenario 4: water only in the tension crack, with forces applied.
            If stc_fs_compl_4_ok Then
                li += 1
                pg = New RelEParagrafo(rl)
                pg.Inserisci(li.ToString + ") CON ACQUA nel SOLO giunto di trazione e CON FORZE (tiranti,forze esterne) :", New RelStileTes(True, False))
                pg = New RelEParagrafo(rl)
                If stc_fs_compl_4 >= st3d_coeff_fsmin Then

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_4, 3).ToString, New RelStileTes(False, True))
                Else

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_4, 3).ToString, New RelStileTes(Color.Red, False, True))
                End If
                If SSM1_Si Then

                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_4_ssmSU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_4_ssmSU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_4_ssmSU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_4_ssmGIU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_4_ssmGIU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_4_ssmGIU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                End If
            End If
            ' Scenario 5 is user-defined, so its heading is assembled from three flags: water in
            ' the tension crack (AG), water along the sliding planes (AP) and forces (FO). "CON
            ' ACQUA" is written only once. With AG at 50, AP at 30 and FO off, the heading reads
            ' "n) CON ACQUA nel giunto di trazione ( 50 % ), lungo i piani di scivolamento ( 30 %
            ' ), SENZA FORZE (tiranti,forze esterne):".
            If stc_fs_compl_5_ok Then
                li += 1
                txt = ""

                If stc_fs_compl_5_ok_AG Then
                    txt += li.ToString + ") CON ACQUA nel giunto di trazione ( " + stc_fs_compl_5_ok_AG_prc.ToString + " % ),"
                Else
                    txt += li.ToString + ") SENZA ACQUA nel giunto di trazione,"
                End If

                If stc_fs_compl_5_ok_AP Then
                    If stc_fs_compl_5_ok_AG Then
                        txt += " lungo i piani di scivolamento ( " + stc_fs_compl_5_ok_AP_prc.ToString + " % ),"
                    Else
                        txt += " CON ACQUA lungo i piani di scivolamento ( " + stc_fs_compl_5_ok_AP_prc.ToString + " % ),"
                    End If
                Else
                    txt += " SENZA ACQUA lungo i piani di scivolamento,"
                End If
                If stc_fs_compl_5_ok_FO Then
                    txt += " CON FORZE (tiranti,forze esterne):"
                Else
                    txt += " SENZA FORZE (tiranti,forze esterne):"
                End If

                pg = New RelEParagrafo(rl)
                pg.Inserisci(txt, New RelStileTes(True, False))
                pg = New RelEParagrafo(rl)
                If stc_fs_compl_5 >= st3d_coeff_fsmin Then

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_5, 3).ToString, New RelStileTes(False, True))
                Else

                    pg.Inserisci("- fattore di sicurezza = " + Math.Round(stc_fs_compl_5, 3).ToString, New RelStileTes(Color.Red, False, True))
                End If
                If SSM1_Si Then

                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_5_ssmSU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_5_ssmSU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv+)= " + Math.Round(stc_fs_compl_5_ssmSU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                    pg = New RelEParagrafo(rl)
                    If stc_fs_compl_5_ssmGIU >= st3d_coeff_fsmin Then

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_5_ssmGIU, 3).ToString, New RelStileTes(False, True))
                    Else

                        pg.Inserisci("- fattore di sicurezza (kv-)= " + Math.Round(stc_fs_compl_5_ssmGIU, 3).ToString, New RelStileTes(Color.Red, False, True))
                    End If
                End If
            End If

            ' Volume and weight are printed for the complete method whichever scenarios were
            ' shown. Volume is in m³ and weight in tonnes, each rounded to two decimals.
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- volume blocco = " + Math.Round(stc_volume, 2).ToString + " mc")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- peso blocco = " + Math.Round(stc_peso, 2).ToString + " tonnellate")

            pg = New RelEParagrafo(rl)
            ' The J1–J2 intersection line orientation is rounded to one decimal.
            pg.Inserisci("- retta di intersezioni j1 j2 : dip = " + Math.Round(stc_int_dip, 1).ToString + "°, dip-direction = " + Math.Round(stc_int_dipdir, 1).ToString + "°.")

        End If

    End Sub

    ''' <summary>
    ''' Builds only the rockfall section into a new report.
    ''' </summary>
    Function CreaRelazioneCadutaMassi() As MideVan.RelRelazione
        Dim rel As New RelRelazione
        RelazioneCadutaMassi(rel)
        Return rel
    End Function

    ''' <summary>
    ''' Rockfall section. It first restates the inputs: used terrain types, profile vertices,
    ''' release point or line, block data and barriers. If simulation results exist in cm_cin_rm, it
    ''' then adds the trajectory figure, an event-by-event table for the trajectory that reaches
    ''' furthest, a summary of all trajectories, maximum barrier energies and, with more than one
    ''' block, three envelope charts.
    ''' </summary>
    Sub RelazioneCadutaMassi(ByVal rl As RelRelazione)

        ' Nothing is written when the rockfall module has not been used.
        If cm_usato = False Then Exit Sub

        Dim pg As RelEParagrafo
        Dim im As RelEImmagine
        Dim t As RelETabella
        Dim r As RelTabRiga
        Dim c As RelTabCella
        Dim I, j, li, p, t0, t1 As Integer
        Dim nti As String
        Dim nfd As String
        Dim dxm, tet As Double
        Dim t_0, t_1 As Integer


        Dim titolo As New RelETitolo("Relazione sulla caduta massi", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Per eseguire l'analisi di caduta massi è stato usato il metodo ")
        pg.Inserisci("""Lumped Mass""", New RelStileTes(True, True))
        pg.Inserisci(" inserendo i seguenti valori:")

        pg = New RelEParagrafo(rl)
        pg.Inserisci("")

        pg = New RelEParagrafo(rl)
        pg.Inserisci("tipi terreno:", New RelStileTes(True, True))
        pg = New RelEParagrafo(rl)
        pg.Inserisci("I terreni sono caratterizzati da coefficienti di restituzione ed angolo di attrito.")
        ' The terrain table header pairs each coefficient (Rn, Rt, Delta) with a column labelled
        ' by a Greek-typed "s". The rows under those columns hold the matching _Sdev values.
        t = New RelETabella(rl)
        r = New RelTabRiga(t)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("descr. terreno")
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("Rn")
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("Rn-")
        c.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("Rt")
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("Rt-")
        c.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("Delta [°]")
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("Delta-")
        c.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        c.Inserisci(" [°]")
        For I = 0 To cm_ter_Num - 1
            ' Only terrain types that ModuleCadutaMAssi.TerrenoUsato reports as used get a row, so
            ' unused presets in cm_ter_* stay out of the report.
            If ModuleCadutaMAssi.TerrenoUsato(I) = True Then
                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.Inserisci(cm_ter_desc(I))
                c = New RelTabCella(r)
                c.Inserisci(cm_ter_Rn(I).ToString)
                c = New RelTabCella(r)
                c.Inserisci(cm_ter_Rn_Sdev(I).ToString)
                c = New RelTabCella(r)
                c.Inserisci(cm_ter_Rt(I).ToString)
                c = New RelTabCella(r)
                c.Inserisci(cm_ter_Rt_Sdev(I).ToString)
                c = New RelTabCella(r)
                c.Inserisci(cm_ter_De(I).ToString)
                c = New RelTabCella(r)
                c.Inserisci(cm_ter_De_Sdev(I).ToString)
            End If
        Next

        pg = New RelEParagrafo(rl)
        pg.Inserisci("")

        pg = New RelEParagrafo(rl)
        pg.Inserisci("coordinate profilo:", New RelStileTes(True, True))
        pg = New RelEParagrafo(rl)
        pg.Inserisci("Il profilo del terreno è definito da una sequenza di vertici uniti da segmenti.")

        t = New RelETabella(rl)
        r = New RelTabRiga(t)
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("vertice")
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("X [m]")
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("Z [m]")
        c = New RelTabCella(r)
        c.StileCrea()
        c.Stile.SfoColore = Color.LightGray
        c.Inserisci("tipo terreno")

        ' One row per profile vertex. The terrain column belongs to the segment starting at that
        ' vertex, which is why the last vertex shows a placeholder.
        For I = 0 To cm_vrs_VertNum - 1
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.Inserisci((I + 1).ToString)
            c = New RelTabCella(r)
            ' Vertex coordinates are stored in centimetres and shown in metres to two decimals;
            ' for example, 12345 becomes 123.45.
            c.Inserisci(Math.Round(cm_vrs_VertX(I) / 100.0, 2).ToString)
            c = New RelTabCella(r)
            c.Inserisci(Math.Round(cm_vrs_VertZ(I) / 100.0, 2).ToString)
            c = New RelTabCella(r)
            If I = cm_vrs_VertNum - 1 Then
                c.Inserisci("//  //  //")
            ElseIf cm_vrs_PunTer(I) < 0 Then
                c.Inserisci(" - ")
            Else
                c.Inserisci(cm_ter_desc(cm_vrs_PunTer(I)))
            End If
        Next

        pg = New RelEParagrafo(rl)
        pg.Inserisci("")

        pg = New RelEParagrafo(rl)
        pg.Inserisci("caratteristiche masso:", New RelStileTes(True, True))
        ' cm_mas_tipo 0 is a single release point (X0, Z0). Any other value is a release line from
        ' (X0, Z0) to (X1, Z1). All coordinates are converted from cm to m.
        If cm_mas_tipo = 0 Then
            ' --> puntuale
            pg = New RelEParagrafo(rl)
            pg.Inserisci("disgaggio puntuale")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("- coord. X = " & (cm_mas_X0 / 100.0).ToString & " m")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- coord. Z = " & (cm_mas_Z0 / 100.0).ToString & " m")
        Else
            ' --> lineare 
            pg = New RelEParagrafo(rl)
            pg.Inserisci("linea di disgaggio")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- coord. X1 = " & (cm_mas_X0 / 100.0).ToString & " m")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- coord. Z1 = " & (cm_mas_Z0 / 100.0).ToString & " m")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- coord. X2 = " & (cm_mas_X1 / 100.0).ToString & " m")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- coord. Z2 = " & (cm_mas_Z1 / 100.0).ToString & " m")
        End If

        pg = New RelEParagrafo(rl)
        pg.Inserisci("- n° massi = " & cm_mas_di_num.ToString)
        pg = New RelEParagrafo(rl)
        ' The ×10000 factor converts the stored unit weight to kN/m³. 1 daN/cm³ is 10⁷ N/m³, or
        ' 10⁴ kN/m³, so 0.0026 is printed as 26.
        pg.Inserisci("- peso di volume = " & (cm_mas_di_pv * 10000).ToString & " kN/m3")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- diametro = " & cm_mas_di_d.ToString & " ")
        pg.Inserisci(" (")
        pg.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        pg.Inserisci(" = " & cm_mas_di_d_Sdev.ToString & ") cm")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- velocità iniziali :")
        pg = New RelEParagrafo(rl)
        ' Initial velocities and their standard deviations are stored in cm/s and shown in m/s;
        ' for example, 150 becomes 1.5.
        pg.Inserisci("    orizzontale = " & (cm_mas_di_velH / 100.0).ToString & " ")
        pg.Inserisci(" (")
        pg.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        pg.Inserisci(" = " & (cm_mas_di_velH_Sdev / 100.0).ToString & ") m/s")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("    verticale = " & (cm_mas_di_velV / 100.0).ToString & " ")
        pg.Inserisci(" (")
        pg.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        pg.Inserisci(" = " & (cm_mas_di_velV_Sdev / 100.0).ToString & ") m/s")

        ' The barrier table and the shared barrier coefficients are added only when at least one
        ' barrier exists.
        If cm_bar_num > 0 Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("barriere:", New RelStileTes(True, True))
            t = New RelETabella(rl)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("bar.")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Xb")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Zb")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Xt")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Yt")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("descr. barriera")

            For j = 0 To cm_bar_num - 1

                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.Inserisci((j + 1).ToString)
                c = New RelTabCella(r)
                ' Barrier coordinates are printed as stored, rounded to one decimal, without the
                ' /100 used for the profile vertices.
                c.Inserisci(Math.Round(cm_bar_X0(j), 1).ToString)
                c = New RelTabCella(r)
                c.Inserisci(Math.Round(cm_bar_Z0(j), 1).ToString)
                c = New RelTabCella(r)
                c.Inserisci(Math.Round(cm_bar_X1(j), 1).ToString)
                c = New RelTabCella(r)
                c.Inserisci(Math.Round(cm_bar_Z1(j), 1).ToString)
                c = New RelTabCella(r)
                c.Inserisci(cm_bar_desc(j))
            Next
            pg = New RelEParagrafo(rl)
            nti = ""
            ' Barrier type 0, 1 or 2 maps to a name. Any other value leaves nti empty, and the
            ' line ends after "=".
            Select Case cm_bar_tipo
                Case 0 : nti = "anelastico"
                Case 1 : nti = "elastico"
                Case 2 : nti = "personalizzato"
            End Select
            pg.Inserisci("- barriere di tipo = " & nti)
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- Rn = " & cm_bar_Rn.ToString)
            pg.Inserisci(" (")
            pg.Inserisci("s", RelStileTes.RelCarTipo.Greco)
            pg.Inserisci(" = " & cm_bar_Rn_Sdv.ToString & ")")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- Rt = " & cm_bar_Rt.ToString)
            pg.Inserisci(" (")
            pg.Inserisci("s", RelStileTes.RelCarTipo.Greco)
            pg.Inserisci(" = " & cm_bar_Rt_Sdv.ToString & ")")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- Delta = " & cm_bar_De.ToString)
            pg.Inserisci(" (")
            pg.Inserisci("s", RelStileTes.RelCarTipo.Greco)
            pg.Inserisci(" = " & cm_bar_De_Sdv.ToString & ") [°]")

        End If

        ' --> Rappresentazione Grafica 

        If Not (cm_cin_rm Is Nothing) Then

            ' Everything from here on needs the simulation result object cm_cin_rm. Without it,
            ' the section ends after the input data.
            pg = New RelEParagrafo(rl)
            pg.Inserisci("")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Rappresentazione grafica dei risultati:", New RelStileTes(True, True))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Si rappresenta di seguito il pendio e le traiettorie elaborate dall'analisi, evidenziando la ")
            pg.Inserisci("massima", New RelStileTes(cm_col_traMax))
            pg.Inserisci(" e ")
            pg.Inserisci("minima", New RelStileTes(cm_col_traMin))
            pg.Inserisci(" energia cinetica, tra tutte le")
            pg.Inserisci(String.Format(" {0} ", cm_mas_di_num))
            pg.Inserisci("traiettorie calcolate.")

            nfd = IO.Path.GetTempFileName
            ' The temporary file receives the slope-and-trajectories drawing with trajectory mode
            ' 3.
            SalvaDisegnoCadutaMassi(nfd, 3)
            im = New RelEImmagine(nfd, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

            '-- STAMPO ELENCO DEGLI EVENTI DI UNA TRAIETTORIA 
            cm_cin_rm.TraiettoriaDmax(t0, t1, dxm, t_0, t_1, tet)

            pg = New RelEParagrafo(rl)
            pg.Inserisci("")

            pg = New RelEParagrafo(rl)
            ' t0, filled by the TraiettoriaDmax call just above, indexes the trajectory detailed
            ' in this part. The other values that call returns are not used in this method.
            pg.Inserisci("Dettaglio dei risultati per la traiettoria che raggiunge la maggior distanza dall'origine:", New RelStileTes(True, True))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Nella seguente tabella si riporta il dettaglio della traiettoria che ha raggiunto la massima distanza sull'orizzontale dal punto di disgaggio. ")
            ' Diameter and mass are read from the block attached to trajectory t0, not from the
            ' block input data.
            pg.Inserisci(String.Format("Diametro= {0:N1} [cm]. ", cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Masso.Diametro))
            pg.Inserisci(String.Format("Massa= {0:N2} [kg]. ", cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Masso.Massa))
            pg.Inserisci("n.= indice dell'evento. ")
            pg.Inserisci("X= coordinata X dell'evento. ")
            pg.Inserisci("Z= coordinata Z dell'evento. ")
            pg.Inserisci("dZ= altezza di caduta dell'evento precedente. ")
            pg.Inserisci("t.sup.= tipo di materiale su cui avviene l'evento. ")
            pg.Inserisci("d.sup.= descrizione del materiale su cui avviene l'evento. ")
            pg.Inserisci("t= istante in cui avviene l'evento. ")
            pg.Inserisci("t.m.= tipo moto successivo all'evento. ")
            pg.Inserisci("Vu= velocità di uscita. ")
            pg.Inserisci("E.c.p.= energia cinetica prima dell'impatto. ")
            pg.Inserisci("E.c.d.= energia cinetica dopo l'impatto. ")
            pg.Inserisci("E.di.= energia dissipata nell'impatto.")


            t = New RelETabella(rl)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("n.")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Xr,Zr,dZr [m]")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("t.sup.")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("d.sup.")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("t[s]")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("t.m.")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("Vu[m/s]")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("E.c.p.[kJ]")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("E.c.d.[kJ]")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("E.di.[kJ]")

            ' One row per event of trajectory t0, numbered from 1. Each row shows position, drop
            ' height, surface, time, following motion, exit velocity and energies.
            For j = 0 To cm_cin_rm.DatiTraiettorie.Traiettoria(t0).NumeroEventi - 1
                r = New RelTabRiga(t)

                c = New RelTabCella(r)
                c.Inserisci((j + 1).ToString)
                c = New RelTabCella(r)

                Dim xr, yr, dzr, tps As String
                xr = Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Punto.x / 100.0, 2).ToString
                yr = Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Punto.y / 100.0, 2).ToString
                dzr = " - "
                ' The drop from the previous event is the previous Z minus the current Z, in
                ' metres to three decimals. Events at 1520 cm and then 1370 cm give 1.5. The first
                ' event has no predecessor and shows " - ".
                If j > 0 Then dzr = Math.Round((cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j - 1).Punto.y - cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Punto.y) / 100.0, 3).ToString
                c.Inserisci("x= " & xr)
                c.ACapo()
                c.Inserisci("z= " & yr)
                c.ACapo()
                c.Inserisci("dz= " & dzr)

                c = New RelTabCella(r)
                tps = " - "
                ' The surface kind comes from the event type; events that are not collisions keep
                ' " - ".
                Select Case cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Tipo
                    Case GeoCadutaMassi2D.TipoEvento.CollisioneSuSegmento
                        tps = "Terreno"
                    Case GeoCadutaMassi2D.TipoEvento.CollisioneSuBarriera
                        tps = "Barriera"
                End Select
                c.Inserisci(tps)
                tps = " - "
                Select Case cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Tipo
                    Case GeoCadutaMassi2D.TipoEvento.CollisioneSuSegmento
                        ' For a terrain collision, the event index selects the profile segment,
                        ' and cm_vrs_PunTer maps that segment to a terrain. A negative mapping or
                        ' a blank description keeps " - ". For a barrier collision, the index goes
                        ' straight into cm_bar_desc.
                        p = cm_vrs_PunTer(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Indice)
                        If p >= 0 Then If Not String.IsNullOrWhiteSpace(cm_ter_desc(p)) Then tps = cm_ter_desc(p)
                    Case GeoCadutaMassi2D.TipoEvento.CollisioneSuBarriera
                        li = cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Indice
                        If li >= 0 AndAlso Not String.IsNullOrWhiteSpace(cm_bar_desc(li)) Then tps = cm_bar_desc(li)
                End Select
                c = New RelTabCella(r)
                c.Inserisci(tps)
                c = New RelTabCella(r)
                c.Inserisci(Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Tempo, 2).ToString)
                c = New RelTabCella(r)
                ' Reports the motion after the event: flight, friction sliding, or " - " for any
                ' other kind.
                If cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Moto1 = GeoCadutaMassi2D.TipoMoto.Volo Then
                    c.Inserisci("volo")
                ElseIf cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Moto1 = GeoCadutaMassi2D.TipoMoto.Attritivo Then
                    c.Inserisci("attrito")
                Else
                    c.Inserisci(" - ")
                End If
                c = New RelTabCella(r)
                Dim vxu, vzu, vvel As String
                ' Exit velocity components and modulus are converted from cm/s to m/s. The modulus
                ' is shown first to three decimals, and the x and z components follow on new lines
                ' within the cell.
                vxu = Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Velocita1.u / 100.0, 2).ToString
                vzu = Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Velocita1.v / 100.0, 2).ToString
                vvel = Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Velocita1.Modulo / 100.0, 3).ToString
                c.Inserisci(vvel)
                c.ACapo()
                c.Inserisci("x: " + vxu)
                c.ACapo()
                c.Inserisci("z: " & vzu)

                c = New RelTabCella(r)
                ' Energies are divided by 1000 to match the kJ headers. The energy before impact
                ' is printed for every event; after-impact energy and dissipation only from the
                ' second event on. For example, 12500 before and 8300 after give 12.5, 8.3 and
                ' 4.2.
                c.Inserisci(Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Energia0 / 1000.0, 3).ToString)
                c = New RelTabCella(r)
                If j > 0 Then
                    c.Inserisci(Math.Round(cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Energia1 / 1000.0, 3).ToString)
                Else
                    c.Inserisci(" - ")
                End If
                c = New RelTabCella(r)
                If j > 0 Then
                    c.Inserisci(Math.Round((cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Energia0 - cm_cin_rm.DatiTraiettorie.Traiettoria(t0).Evento(j).Energia1) / 1000.0, 3).ToString)
                Else
                    c.Inserisci(" - ")
                End If
            Next

            pg = New RelEParagrafo(rl)
            pg.Inserisci("")

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Riassunto del calcolo per tutte le traiettorie:", New RelStileTes(True, True))

            pg = New RelEParagrafo(rl)
            pg.Inserisci("Nella seguente tabella si riportano i dati principali per tutte le traiettorie calcolate. ")
            pg.Inserisci("n.tr.= indice della traiettoria. ")
            pg.Inserisci("n.e.= numero di eventi. ")
            pg.Inserisci("t = tempo totale di caduta. ")
            pg.Inserisci("dx = distanza dal punto di distacco (proiettata sull'asse X). ")
            pg.Inserisci("t.a. = tipo di arresto.")

            t = New RelETabella(rl)
            r = New RelTabRiga(t)
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("n.tr.")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("n.e.")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("t [s]")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("dx [m]")
            c = New RelTabCella(r)
            c.StileCrea()
            c.Stile.SfoColore = Color.LightGray
            c.Inserisci("t.a.")

            ' Summary row for each trajectory: event count, total time from TempoTraiettoria,
            ' horizontal travel and stop reason.
            For j = 0 To cm_cin_rm.DatiTraiettorie.NumeroTraiettorie - 1
                r = New RelTabRiga(t)
                c = New RelTabCella(r)
                c.Inserisci((j + 1).ToString)
                c = New RelTabCella(r)
                c.Inserisci(cm_cin_rm.DatiTraiettorie.Traiettoria(j).NumeroEventi.ToString)
                c = New RelTabCella(r)
                c.Inserisci(String.Format("{0:N2}", cm_cin_rm.TempoTraiettoria(j)))
                c = New RelTabCella(r)
                ' Horizontal travel is |x of last event − x of first event| in metres. With one
                ' event or none there is no span to measure, and 0 is printed.
                If cm_cin_rm.DatiTraiettorie.Traiettoria(j).NumeroEventi <= 1 Then
                    c.Inserisci("0")
                Else
                    Dim x0, x1 As Double
                    x0 = cm_cin_rm.DatiTraiettorie.Traiettoria(j).Evento(0).Punto.x
                    x1 = cm_cin_rm.DatiTraiettorie.Traiettoria(j).Evento(cm_cin_rm.DatiTraiettorie.Traiettoria(j).NumeroEventi - 1).Punto.x
                    c.Inserisci(String.Format("{0:N2}", Math.Abs(x1 - x0) / 100))
                End If
                c = New RelTabCella(r)
                c.Inserisci(TestoArresto(cm_cin_rm.DatiTraiettorie.Traiettoria(j).Arresto))
            Next

            ' Maximum impact energy per barrier, taken from DatiBarriere.MaxEcin and converted to
            ' kJ with three decimals.
            If cm_bar_num > 0 Then

                pg = New RelEParagrafo(rl)
                pg.Inserisci("")

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Energia massima su barriera", New RelStileTes(True, True))

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Fra tutte le traiettorie ed i rimbalzi calcolati si esegue il calcolo di tutte le collisioni di massi con le barriere e si elencano le massime energie di impatto per ogni barriera:")

                t = New RelETabella(rl)
                r = New RelTabRiga(t)

                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("bar.")
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("descr. barriera")
                c = New RelTabCella(r)
                c.StileCrea()
                c.Stile.SfoColore = Color.LightGray
                c.Inserisci("Max E. [kJ]")

                For j = 0 To cm_bar_num - 1
                    r = New RelTabRiga(t)
                    c = New RelTabCella(r)
                    c.Inserisci((j + 1).ToString)
                    c = New RelTabCella(r)
                    c.Inserisci(cm_bar_desc(j))
                    c = New RelTabCella(r)
                    c.Inserisci(Math.Round(cm_cin_rm.DatiBarriere.MaxEcin(j) / 1000.0, 3).ToString)
                Next
            End If
            ' The three envelope charts (energy, velocity, height above the profile) need more
            ' than one block to show a maximum and a minimum. Each chart is its own temporary
            ' image, produced with a single true flag.
            If cm_mas_di_num > 1 Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci("")

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Energia massima e minima lungo il profilo.", New RelStileTes(True, True))

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Si rappresenta il grafico dell'energia ")
                pg.Inserisci("massima", New RelStileTes(cm_col_grafMax))
                pg.Inserisci(" e ")
                pg.Inserisci("minima", New RelStileTes(cm_col_grafMin))
                pg.Inserisci(", lungo il profilo del pendio, tra tutte le")
                pg.Inserisci(String.Format(" {0} ", cm_mas_di_num))
                pg.Inserisci("traiettorie calcolate.")

                nfd = IO.Path.GetTempFileName
                SalvaDisegnoGrafici(nfd, True, False, False, False)
                im = New RelEImmagine(nfd, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

            End If
            If cm_mas_di_num > 1 Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci("")

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Velocità massima e minima lungo il profilo.", New RelStileTes(True, True))

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Si rappresenta il grafico della velocità ")
                pg.Inserisci("massima", New RelStileTes(cm_col_grafMax))
                pg.Inserisci(" e ")
                pg.Inserisci("minima", New RelStileTes(cm_col_grafMin))
                pg.Inserisci(", lungo il profilo del pendio, tra tutte le")
                pg.Inserisci(String.Format(" {0} ", cm_mas_di_num))
                pg.Inserisci("traiettorie calcolate.")

                nfd = IO.Path.GetTempFileName
                SalvaDisegnoGrafici(nfd, False, True, False, False)
                im = New RelEImmagine(nfd, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

            End If
            If cm_mas_di_num > 1 Then
                pg = New RelEParagrafo(rl)
                pg.Inserisci("")

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Altezza sul profilo massima e minima lungo il profilo.", New RelStileTes(True, True))

                pg = New RelEParagrafo(rl)
                pg.Inserisci("Si rappresenta il grafico dell'altezza sul profilo ")
                pg.Inserisci("massima", New RelStileTes(cm_col_grafMax))
                pg.Inserisci(" e ")
                pg.Inserisci("minima", New RelStileTes(cm_col_grafMin))
                pg.Inserisci(", lungo il profilo del pendio, tra tutte le")
                pg.Inserisci(String.Format(" {0} ", cm_mas_di_num))
                pg.Inserisci("traiettorie calcolate.")

                nfd = IO.Path.GetTempFileName
                SalvaDisegnoGrafici(nfd, False, False, True, False)
                im = New RelEImmagine(nfd, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

            End If
        End If



    End Sub

    ''' <summary>
    ''' Builds only the planar sliding section into a new report.
    ''' </summary>
    Function CreaRelazioneStabilita2D() As MideVan.RelRelazione
        Dim rel As New RelRelazione
        RelazioneStabilita2D(rel)
        Return rel
    End Function


    ''' <summary>
    ''' Planar sliding section. It lists the inputs, the optional external force, a drawing, the
    ''' partial coefficients applied, and the safety factor compared with st2d_coeff_fsmin. When
    ''' seismic analysis is on, the kv-up and kv-down factors follow with the same comparison.
    ''' </summary>
    Sub RelazioneStabilita2D(ByVal rl As RelRelazione)
        ' Skipped entirely unless the planar analysis was run.
        If st2d_SI = False Then Exit Sub

        Dim pg As RelEParagrafo
        Dim im As RelEImmagine

        Dim titolo As New RelETitolo("Relazione sulla stabilità per scivolamento piano", 2, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("Per eseguire l'analisi di stabilità per scivolamento planare sono stati inseriti i seguenti dati:")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- inclinazione del fronte = " & st2d_inc_fr.ToString & "°")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- inclinazione del piano superiore = " & st2d_inc_psup.ToString & "°")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- inclinazione del piano di scivolamento = " & st2d_inc_psci.ToString & "°")
        pg = New RelEParagrafo(rl)
        ' Heights and depths are printed in the stored centimetres, unlike the wedge section,
        ' which converts to metres.
        pg.Inserisci("- altezza del pendio = " & st2d_H.ToString & " cm")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- altezza giunto di trazione = " & st2d_Z.ToString & " cm")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- profondità del giunto di trazione = " & st2d_Zw.ToString & " cm")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- angolo di attrito = " & st2d_phi.ToString & "°")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- coesione = " & st2d_c.ToString & " daN/cmq")
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- peso di volume roccia = " & st2d_gamma.ToString & " daN/cmc")
        pg = New RelEParagrafo(rl)
        ' The water unit weight is fixed text, not a variable. 0.000981 daN/cm³ equals 9.81 kN/m³
        ' by the ×10000 factor used in the rockfall section.
        pg.Inserisci("- peso di volume acqua = 0.000981 daN/cmc")

        ' The external force lines appear only when st2d_f is set.
        If st2d_f Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- inclinazione forza esterna = " & st2d_f_inc.ToString & "°")
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- intensità della forza esterna = " & st2d_f_int.ToString & " daN/cm")
        End If

        Dim nfd As String
        nfd = IO.Path.GetTempFileName
        SalvaDisegnoStabilita2D(nfd)
        im = New RelEImmagine(nfd, RelImmagine.RelImgFormato.jpeg, RelStileImm.RelDimImmagine.Massime, 14, 10, rl)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("")

        pg = New RelEParagrafo(rl)
        pg.Inserisci("coeff. adottati:", New RelStileTes(True, True))

        ' These are the partial coefficients applied to cohesion, friction, rock and water unit
        ' weights, and the external force, each printed unrounded.
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- coesione = " & st2d_coeff_c.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- angolo di attrito = " & st2d_coeff_phi.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- gamma roccia= " & st2d_coeff_gamma.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- gamma acqua= " & st2d_coeff_gammaW.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- forza esterna = " & st2d_coeff_forza.ToString)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("")

        pg = New RelEParagrafo(rl)
        pg.Inserisci("risultati:", New RelStileTes(True, True))

        pg = New RelEParagrafo(rl)
        pg.Inserisci("- fs = " & Math.Round(st2d_fs, 2).ToString)
        ' The comparison is strict: an fs exactly equal to the minimum takes the "Non Verificato"
        ' branch and is printed with "<". The wedge section's >= test treats equality as passing.
        If st2d_fs > st2d_coeff_fsmin Then
            pg.Inserisci(" > " + Math.Round(st2d_coeff_fsmin, 2).ToString + " (Verificato)")
        Else
            pg.Inserisci(" < " + Math.Round(st2d_coeff_fsmin, 2).ToString + " (Non Verificato)")
        End If

        ' The seismic factors reuse the same strict threshold test, and each gets its own
        ' paragraph.
        If SSM1_Si Then
            pg = New RelEParagrafo(rl)
            pg.Inserisci("- fs (kv su) = " & Math.Round(st2d_fs_ssm_kvSu, 2).ToString)
            If st2d_fs_ssm_kvSu > st2d_coeff_fsmin Then
                pg.Inserisci(" > " + Math.Round(st2d_coeff_fsmin, 2).ToString + " (Verificato)")
            Else
                pg.Inserisci(" < " + Math.Round(st2d_coeff_fsmin, 2).ToString + " (Non Verificato)")
            End If

            pg = New RelEParagrafo(rl)
            pg.Inserisci("- fs (kv giù) = " & Math.Round(st2d_fs_ssm_kvGiu, 2).ToString)
            If st2d_fs_ssm_kvGiu > st2d_coeff_fsmin Then
                pg.Inserisci(" > " + Math.Round(st2d_coeff_fsmin, 2).ToString + " (Verificato)")
            Else
                pg.Inserisci(" < " + Math.Round(st2d_coeff_fsmin, 2).ToString + " (Non Verificato)")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds only the seismic parameters block into a new report.
    ''' </summary>
    Function CreaRelazioneSisma() As MideVan.RelRelazione
        Dim rel As New RelRelazione
        RelazioneSisma(rel)
        Return rel
    End Function

    ''' <summary>
    ''' Seismic block. It has no title of its own, only bold lead-in paragraphs: subsoil and
    ''' topographic categories, ag and Fo, then the derived kh and kv. Inside RelazioneTotale it
    ''' appears after the joints and before the stability sections.
    ''' </summary>
    Private Sub RelazioneSisma(ByVal rl As RelRelazione)
        Dim pg As RelEParagrafo

        pg = New RelEParagrafo(rl)
        pg.Inserisci("L'analisi è stata eseguita in condizioni sismiche; parametri scelti : ", New RelStileTes(True, True))
        pg = New RelEParagrafo(rl)
        ' The category is an enum whose member name is printed with every underscore replaced by a
        ' space, so renaming a member changes the report text.
        pg.Inserisci("- categoria di sottosuolo = " & ((SSM1_CatSott).ToString).Replace("_", " "))
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- categoria topografica = " & ((SSM1_CatTopo).ToString).Replace("_", " "))
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- ag = " & SSM1_ag.ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- Fo = " & SSM1_Fo.ToString)

        pg = New RelEParagrafo(rl)
        pg.Inserisci("kv e kh ricavati: ", New RelStileTes(True, True))
        pg = New RelEParagrafo(rl)
        ' kh and kv are rounded to four decimals.
        pg.Inserisci("- kh = " & Math.Round(SSm1_kh, 4).ToString)
        pg = New RelEParagrafo(rl)
        pg.Inserisci("- kv = " & Math.Round(SSm1_kv, 4).ToString)


    End Sub

End Module
