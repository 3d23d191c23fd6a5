Friend Module L02_Module1

    'probl o debug(1000)=1
    Public parprote As Integer
    Public pardebug As Integer


    Public DatiCnd As String

    'valori generici di scelta si/no
    Public Const SI_generico As Integer = 1
    Public Const NO_generico As Integer = 0

    ''' <summary>
    ''' Duration classes run 0 to 4, matching l11_cladur_descrizione_. VB sizes arrays by upper
    ''' bound, so arrays declared with this constant have six slots.
    ''' </summary>
    Public Const L30_classi_durata = 5
    Public Const L30_classi_servizio = 3
    Public Const L30_tipi_legno = 3
    Public Const L30_casi3D = 100
    Public Const L30_sestettiAsta = 1500
    Public Const L30_aste3D = 32000
    Public Const L30_colori3D = 10
    '
    ' variabili 3D
    '
    Public l31_ast_numero As Integer                         'nro delle aste
    ''' <summary>
    ''' Maps a member index to its index in the 3D model; l10_ast_psez3D_ follows it on to the
    ''' section.
    ''' </summary>
    Public l31_ast_pun3D(L30_aste3D) As Integer              'puntatore sezioni legnoaste
    '
    ' variabili dei casi

    Public l32_str3d As New p_leggi3D.LegStr                   'struttura 3D
    Public l32_mat3d As New p_leggi3D.legMat                   'materiali dati3D
    Public l32_desast3d As New p_leggi3D.legdesast             'descrizione aste
    Public l32_casi3d As New p_leggi3D.LegCas                  'casi 3D
    Public l32_sez3d As New p_leggi3D.LegSez                   'sezioni dati3D
    Public l32_ins3D As New p_leggi3D.LegIns                   'asta errata


    Public l31_cas_nropro As Integer                             'cas variazione max-min sul progetto
    Public l31_cas_nroses(L30_casi3D) As Integer                 'cas nro di sestetti
    Public l31_cas_punini(L30_casi3D) As Integer                 'cas nro del primo sestetto
    Public l31_cas_forx(L30_sestettiAsta) As Double              'cas02 forza x nel sestetto
    Public l31_cas_fory(L30_sestettiAsta) As Double              'cas02 forza y nel sestetto
    Public l31_cas_forz(L30_sestettiAsta) As Double              'cas02 forza z nel sestetto
    Public l31_cas_momx(L30_sestettiAsta) As Double              'cas02 momento x nel sestetto
    Public l31_cas_momy(L30_sestettiAsta) As Double              'cas02 momento y nel sestetto
    Public l31_cas_momz(L30_sestettiAsta) As Double              'cas02 momento z nel sestetto
    '
    ' variabili dei risultati ai sestetti

    Public l31_ris_fspfd(L30_sestettiAsta) As Double
    Public l31_ris_fsins_fle(L30_sestettiAsta) As Double
    Public l31_ris_fsins_tor(L30_sestettiAsta) As Double
    Public l31_ris_fstau(L30_sestettiAsta) As Double


    Public l32_mat As New L20_mat

    Public l31_mat_classe_servizio As Integer                'pannello classe servizio
    Public l31_mat_tipo_legno As Integer                     'pannello tipo legno
    ''' <summary>
    ''' One factor per duration class, indexed by the class number; only indices 0 to 4 are saved.
    ''' </summary>
    Public l31_mat_kmodA(L30_classi_durata) As Double        'fattori di correzione durata carico dimensionali
    Public l31_mat_kdefA As Double                           'fattore di correzione umidità pannello
    Public l31_mat_gammaMA As Double                         'fattore di sicurezza pannello
    Public l31_mat_betaCA As Double                         'fattore combinazione pannello
    Public l31_mat_tauMinTorsione As Double                   'fattore riduzione torsione
    Public l31_mat_riferimentoA As String              'pannelli
    '
    ' casi 3D
    '
    Public l31_cas3D_numero As Integer                       'casi3D nro
    ''' <summary>
    ''' -1 means no class assigned; 0 to 4 are the duration classes named by
    ''' l11_cladur_descrizione_.
    ''' </summary>
    Public l31_cas3D_puncladur(L30_casi3D) As Integer        'casi3D puntatore classi durata
    Public l31_cas3D_infagg(L30_casi3D) As String            'casi3D info aggiuntive
    Public l31_cas3D_nome(L30_casi3D) As Integer             'casi3D nome
    '
    ' selezioni
    '
    Public l31_sel_nomiaste As Integer                       'selezione nomi aste
    Public l31_sel_nomastelenco As String                    'selezione lista aste
    Public l31_sel_materiale As Integer                      'selezione aste del materiale
    Public l31_sel_colore As Integer                         'selezione aste del colore
    Public l31_sel_desast As Integer                         'selezione aste descrizione

    '
    Public l31_form_imm_formtext As String = "IMMAGINI" 'testo da visualizzare
    Public l31_form_imm_PBattivo As Integer = 0         'PB attivo?
    Public l31_form_imm_nomfil As String = ""           'PB attivo?
    Public l31_fil_automatico As Integer                 'scrittura automatica file in exit
    Public Const L30_nomefile As String = "le_pannello.lgn"       'nome file legn
    Public Const L30_mat_nomfil As String = "le_material.tx1"    'nome file materiali
    Public l31_fil_nomeoutA As String              'nome file

    Public l31_form_modifica_casi_top As Integer
    Public l31_form_modifica_casi_left As Integer = -1
    Public l31_disattivaclick As Integer = 1

    ''' <summary>
    ''' Assigns a duration class to each case from its additional info. Only SLU cases get a class;
    ''' all others stay at -1.
    ''' </summary>
    Public Sub l11_cas_generaPuntatoria3D()
        'deve generare il puntatore dei casi stabiliti nei PB
        'e segnalati nelle info aggiuntive

        Dim I1, icla As Integer
        Dim st1, st2 As String

        ' Case arrays take indices 0 to L30_casi3D, so the loops below assume this count does not
        ' exceed L30_casi3D + 1.
        l31_cas3D_numero = l32_casi3d.nrocas_cas

        'devo comporre il puntatore sulle classe di durata
        For I1 = 0 To l31_cas3D_numero - 1

            ' Cases that are not SLU keep -1 and take no part in the permanent-class search below.
            l31_cas3D_puncladur(I1) = -1    'azzerato il puntatore

            l31_cas3D_nome(I1) = l32_casi3d.nomcas_cas(I1)
            l31_cas3D_infagg(I1) = l32_casi3d.infagg_cas(I1)

            '
            ' modifica del puncladur in funzione delle info aggiuntive
            '
            st1 = VarBan.VarieBanali.estraistringadiretto_(l32_casi3d.infagg_cas(I1), "TIPOVER", "", 0, 0)
            ' Lowercased so the TIPOVER value matches regardless of case.
            st1 = LCase(st1)
            If st1 = "slu" Then
                'è un SLU

                'instringa è l'informazione sulle percentuali di combinazione
                st2 = VarBan.VarieBanali.estraistringadiretto_(l32_casi3d.infagg_cas(I1), "contenuto", "", 0, 0)
                ' Uppercased so the tokens below match regardless of case.
                st2 = UCase(st2)

                ' The first matching token decides, so a combination holding both a seismic or
                ' wind token and a snow token gets class 4.
                If InStr(st2, "(SISMAXP)") > 0 Or
                InStr(st2, "(SISMAYP)") > 0 Then 'cerco il più sfavorevole dei sismici

                    l31_cas3D_puncladur(I1) = Math.Max(4, l31_cas3D_puncladur(I1))

                ElseIf InStr(st2, "(VENTOX)") > 0 Or
                InStr(st2, "(VENTOY)") > 0 Then

                    l31_cas3D_puncladur(I1) = Math.Max(4, l31_cas3D_puncladur(I1))

                ElseIf InStr(st2, "(NEVEMIN)") > 0 Then

                    l31_cas3D_puncladur(I1) = Math.Max(3, l31_cas3D_puncladur(I1))

                ElseIf InStr(st2, "(NEVEMAG)") > 0 Then

                    l31_cas3D_puncladur(I1) = Math.Max(2, l31_cas3D_puncladur(I1))

                ElseIf InStr(st2, "(SOLOPPPERM)") > 0 Then

                    l31_cas3D_puncladur(I1) = Math.Max(0, l31_cas3D_puncladur(I1))

                Else
                    ' An SLU case with none of the listed tokens falls back to medium duration.
                    l31_cas3D_puncladur(I1) = Math.Max(2, l31_cas3D_puncladur(I1))

                End If
            End If


        Next

        ' When no case is permanent, the cases in the lowest assigned class are promoted to 0.
        ' Example: with classes 2, 3 and 4 present, the class 2 cases become 0.
        If l11_cas_stringa_(0) = "" Then 'se non ci sono casi permanenti

            'cerco la più piccola classe di durata presente
            icla = 99
            For I1 = 0 To l31_cas3D_numero - 1

                If l31_cas3D_puncladur(I1) <> -1 Then 'esiste un caso la cui classe non è già stata cancellata

                    If icla > l31_cas3D_puncladur(I1) Then 'blocca la più piccola classe
                        icla = l31_cas3D_puncladur(I1)
                    End If

                End If
            Next

            ' i casi della classe icla diventano permanenti

            If icla < 4 Then
                ' Reached only when icla is below 4. An icla of 99 (no SLU case) or 4 (only
                ' seismic or wind cases) promotes nothing.
                For I1 = 0 To l31_cas3D_numero - 1
                    If l31_cas3D_puncladur(I1) = icla Then
                        l31_cas3D_puncladur(I1) = 0
                    End If
                Next
            End If

        End If


    End Sub

    ''' <summary>
    ''' Str puts a leading space before each non-negative name. The trailing comma is cut and Trim
    ''' drops the outer spaces. Example: names 3 and 7 give "3, 7". Returns "" when no case has the
    ''' class.
    ''' </summary>
    Public Function l11_cas_stringa_(ByVal puncladur As Integer) As String
        'restituisce la stringa dei casi corrispodenti a quella classe di durata
        Dim I1 As Integer
        Dim stout As String = ""

        For I1 = 0 To l31_cas3D_numero - 1

            If l31_cas3D_puncladur(I1) = puncladur Then
                stout = stout & Str(l31_cas3D_nome(I1)) & ","
            End If
        Next
        If Len(stout) > 0 Then
            stout = Trim(Mid(stout, 1, Len(stout) - 1))
        End If

        Return stout
    End Function

    ''' <summary>
    ''' Any value outside 0 to 4, including -1 for an unassigned case, yields "Non prevista".
    ''' </summary>
    Public Function l11_cladur_descrizione_(ByVal puncla As Integer) As String
        'restituisce il nome della classe dur
        If puncla = 0 Then Return "Permanente"
        If puncla = 1 Then Return "Lunga durata"
        If puncla = 2 Then Return "Media durata"
        If puncla = 3 Then Return "Breve durata"
        If puncla = 4 Then Return "Istantaneo"

        Return "Non prevista"

    End Function

End Module

''' <summary>
''' Characteristic values of one timber material. A new field must also be added to l21_copia_mat
''' and to the material save and read routines in L00_principale.
''' </summary>
Public Class L20_mat
    '
    'variabili principali del frame
    '
    Public descrizione As String
    Public norma As String
    Public classe As String
    '

    Public fmk As Double
    Public ft0k As Double
    Public ft90k As Double
    Public fc0k As Double
    Public fc90k As Double
    Public fvk As Double
    Public E0m As Double
    Public E005 As Double
    Public E90m As Double
    Public Gm As Double
    Public Rok As Double
    Public Rom As Double

    ''' <summary>
    ''' Scales Gm by the ratio E005/E0m. Example: Gm 690, E005 7400 and E0m 11000 give about 464.2.
    ''' With E0m at zero the Double division yields Infinity or NaN, not an error.
    ''' </summary>
    Public Function G005_() As Double
        '
        ' restituisce il valore G005 dai parametri presenti
        '
        Return Gm * E005 / E0m

    End Function

End Class

Public Module l21_mat

    ''' <summary>
    ''' Copies from mt1 into mt2 field by field, so mt2 must already exist and stays a separate
    ''' object.
    ''' </summary>
    Public Sub l21_copia_mat(mt1 As L20_mat, mt2 As L20_mat)
        'copia il dato tra due variabili mat

        mt2.descrizione = mt1.descrizione
        mt2.norma = mt1.norma
        mt2.classe = mt1.classe

        mt2.fmk = mt1.fmk
        mt2.ft0k = mt1.ft0k
        mt2.ft90k = mt1.ft90k
        mt2.fc0k = mt1.fc0k
        mt2.fc90k = mt1.fc90k
        mt2.fvk = mt1.fvk
        mt2.E0m = mt1.E0m
        mt2.E005 = mt1.E005
        mt2.E90m = mt1.E90m
        mt2.Gm = mt1.Gm
        mt2.Rok = mt1.Rok
        mt2.Rom = mt1.Rom

    End Sub


End Module
