Partial Module NA1_02_Module1

    ' ROUTINE DI VERIFICA: CONTROLLI GEOMETRICI, SALDATURE, FAZZOLETTI, ANIMA E FLANGIA DELLA TRAVE
    '
    ' Sistema locale della piastra: X normale al piano di contatto piastra-flangia (verso l'alto),
    ' Y lungo pia_alt (asse dell'arcareccio, trasversale alla trave principale), Z lungo pia_larg
    ' (asse della trave principale). I bulloni stanno a (Y, Z) = (+-(pia_alt/2 - e2), +-(pia_larg/2 - e1)),
    ' i fazzoletti nei piani Z = +-(arc.b/2 - faz_rientr - faz_spe/2), lunghi faz_lung lungo Y.
    ' Geometria in mm, tensioni in daN/cm2, forze in daN e momenti in daNcm.

#Region "Relazione"

    ''' <summary>
    ''' 1 se la relazione porta i commenti e le immagini: sempre nella finestra delle verifiche
    ''' (dadove = 0), a scelta dell'utente nella relazione di calcolo.
    ''' </summary>
    Public Function NA1_ver_relazcommentata_(ByVal dadove As Integer) As Integer

        If dadove = 0 Then Return 1
        Return VarBan.VarieBanali.InteroDaBooleano_(NA1_00_principale.CK_relazione_commentata_c.Checked)

    End Function

    ''' <summary>
    ''' 1 se le tabelle riportano tutti i sestetti, 0 se solo quelli dei massimi e dei minimi.
    ''' </summary>
    Public Function NA1_ver_relazestesa_(ByVal dadove As Integer) As Integer

        Return VarBan.VarieBanali.InteroDaBooleano_(NA1_00_principale.CK_relazione_estesa_c.Checked)

    End Function

#End Region

#Region "Controlli geometrici"

    ''' <summary>
    ''' Scrive in testo(0) l'intestazione e da testo(1) una riga per controllo (parametro, valore,
    ''' intervallo ammesso, esito); numero e' il numero di righe scritte. Un controllo non superato
    ''' accende il suo messaggio con il valore 2.
    ''' </summary>
    Public Sub NA1_50_ver_controlli_geometrici(ByRef numero As Integer, ByVal testo() As String)

        Dim d0 As Double
        Dim tmin As Double

        d0 = NA1_50_bul_foro_(-1)
        ' Spessore minimo dei piatti serrati dai bulloni: piastra e ala della trave.
        tmin = Math.Min(NA1_31_pia_spe, NA1_32_trv.e)

        testo(0) = "Par.   valore  [  min  -  max ] VE"
        numero = 1

        '------------------------------------------------------ NTC08 Tabella 4.2.XIII
        Call NA1_50_ver_controllo_geom_riga(numero, testo, "e1", NA1_31_bul_e1, 1.2 * d0, 4.0 * tmin + 40.0, 12)
        Call NA1_50_ver_controllo_geom_riga(numero, testo, "e2", NA1_31_bul_e2, 1.2 * d0, 4.0 * tmin + 40.0, 13)
        Call NA1_50_ver_controllo_geom_riga(numero, testo, "p2", NA1_31_pia_alt - 2.0 * NA1_31_bul_e2, 2.4 * d0, Math.Min(14.0 * tmin, 200.0), 14)

        '------------------------------------------------------ saldature dei fazzoletti
        Call NA1_50_ver_controllo_geom_riga(numero, testo, "a", NA1_31_sald_lato1, 0.5 * Math.Min(NA1_31_faz_spe, NA1_31_pia_spe), Math.Min(NA1_31_faz_spe, NA1_31_pia_spe), 15)

        '------------------------------------------------------ nervature
        If NA1_31_nerv_num > 0 Then
            Call NA1_50_ver_controllo_geom_riga(numero, testo, "tn", NA1_31_nerv_spe, Math.Min(NA1_32_trv.a, 10.0), -1, 16)
            Call NA1_50_ver_controllo_geom_riga(numero, testo, "tn/tf", NA1_31_nerv_spe, NA1_31_faz_spe, -1, 17)
        End If

        '------------------------------------------------------ foro: non minore del gambo ne' oltre il gioco normale
        Call NA1_50_ver_controllo_geom_riga(numero, testo, "d0", d0, NA1_32_bul_dati.dianom_(-1) + 1.0, NA1_50_bul_foro_(1), 18)

    End Sub

    ''' <summary>
    ''' Aggiunge la riga di un controllo; massimo &lt; 0 vuol dire nessun limite superiore.
    ''' </summary>
    Private Sub NA1_50_ver_controllo_geom_riga(ByRef numero As Integer, ByVal testo() As String, ByVal nome As String, ByVal valore As Double, _
                                               ByVal minimo As Double, ByVal massimo As Double, ByVal messaggio As Integer)

        Dim esito As String = "SI"

        If valore < minimo - NULLOLOC_geometria Or (massimo >= 0 And valore > massimo + NULLOLOC_geometria) Then
            esito = "NO"
            NA1_34_ver_msg_attivo(messaggio) = 2
        End If
        testo(numero) = VarBan.VarieBanali.StringaLungFissa_(nome, 6) & frm.formatta.formatta2_(valore, "(FD_07)(DV_01)") & " [" & frm.formatta.formatta2_(minimo, "(FD_06)(DV_01)") & " -"
        If massimo >= 0 Then
            testo(numero) = testo(numero) & frm.formatta.formatta2_(massimo, "(FD_06)(DV_01)") & "] " & esito
        Else
            testo(numero) = testo(numero) & "   ---] " & esito
        End If
        numero = numero + 1

    End Sub

#End Region

#Region "Saldature"

    ''' <summary>
    ''' Cordoni inferiori dei fazzoletti (sulla piastra): le azioni sono riportate sul piano
    ''' superiore della piastra, con gli stessi assi.
    ''' </summary>
    Public Sub NA1_50_ver_saldature_piastra(ByRef ritorno As Integer)

        ritorno = 1
        If NA1_31_sald_lato1 < NULLOLOC_geometria Or NA1_31_faz_lung < NULLOLOC_geometria Then
            MsgBox("Lato delle saldature o lunghezza dei fazzoletti non validi.", MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End If

        NA1_32_rif_sald_arcareccio.SR33_imposta_A0(0.0, 0.0, 0.0)
        NA1_32_rif_sald_arcareccio.SR33_imposta_Xo1_daX1o(NA1_31_pia_spe * UML, 0.0, 0.0)
        Call NA1_50_ver_saldature_nucleo(0, NA1_31_faz_lung * UML)

    End Sub

    ''' <summary>
    ''' Cordoni superiori dei fazzoletti (sotto l'ala dell'arcareccio): le azioni sono riportate
    ''' al centro del lato superiore dei fazzoletti, negli assi ruotati dell'inclinazione
    ''' dell'arcareccio attorno a Z.
    ''' </summary>
    Public Sub NA1_50_ver_saldature_arcareccio(ByRef ritorno As Integer)

        Dim incl As Double

        ritorno = 1
        incl = angoloDaGradiARad_(NA1_31_faz_incl)
        If Math.Abs(incl) > NA1_30_MAX_INCLINAZIONE_ARCARECCIO Then
            MsgBox("Inclinazione dell'arcareccio eccessiva (massimo 60 gradi).", MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End If

        NA1_32_rif_sald_arcareccio.SR33_imposta_A0(NA1_31_faz_incl, 0.0, 0.0)
        NA1_32_rif_sald_arcareccio.SR33_imposta_Xo1_daX1o((NA1_31_pia_spe + NA1_50_faz_altmedia_()) * UML, 0.0, 0.0)
        Call NA1_50_ver_saldature_nucleo(1, NA1_31_faz_lung / Math.Cos(incl) * UML)

    End Sub

    ''' <summary>
    ''' Altezza dei fazzoletti a meta' lunghezza: il lato superiore scende di faz_lung tan(incl)
    ''' da un'estremita' all'altra.
    ''' </summary>
    Public Function NA1_50_faz_altmedia_() As Double

        NA1_50_faz_altmedia_ = NA1_31_faz_alt - NA1_31_faz_lung / 2.0 * Math.Tan(angoloDaGradiARad_(NA1_31_faz_incl))

    End Function

#End Region

#Region "Fazzoletti"

    ''' <summary>
    ''' Tensioni nella sezione di base dei due fazzoletti [NTC08 4.2.4.1.2]: sei punti, per ciascun
    ''' fazzoletto (0-2 a Z positiva, 3-5 a Z negativa) le due estremita' e il centro. Il taglio del
    ''' fazzoletto e' meta' di Ty e Tz piu' la coppia che equilibra Mt, distribuito sull'area.
    ''' </summary>
    Public Sub NA1_50_ver_fazzoletti(ByRef ritorno As Integer)

        Dim lung, spe, zfaz, area, inerz_y, inerz_z As Double
        Dim zpun, ypun, taglio, tau, sigma As Double
        Dim punses, k, i, j As Integer

        ritorno = 1
        lung = NA1_31_faz_lung * UML
        spe = NA1_31_faz_spe * UML
        zfaz = (NA1_32_arc.b / 2.0 - NA1_31_faz_rientr - NA1_31_faz_spe / 2.0) * UML
        If lung < NULLOLOC_geometria Or spe < NULLOLOC_geometria Or zfaz < NULLOLOC_geometria Then
            MsgBox("Geometria dei fazzoletti non valida.", MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End If

        area = 2.0 * lung * spe
        ' inerz_z per le tensioni che variano con Y (flessione nel piano dei fazzoletti), inerz_y
        ' per quelle che variano con Z.
        inerz_z = 2.0 * spe * lung ^ 3 / 12.0
        inerz_y = 2.0 * (lung * spe ^ 3 / 12.0 + lung * spe * zfaz ^ 2)

        For punses = 0 To NA1_32_sol(0).Numero - 1
            For k = 0 To 1
                If k = 0 Then zpun = zfaz Else zpun = -zfaz
                taglio = NA1_32_sol(0).Ty(punses) / 2.0 + NA1_32_sol(0).MomT(punses) / (2.0 * zpun)
                tau = Math.Sqrt(taglio ^ 2 + (NA1_32_sol(0).Tz(punses) / 2.0) ^ 2) / (lung * spe)
                For i = 0 To 2
                    ypun = lung / 2.0 * (1 - i)
                    j = 3 * k + i
                    sigma = NA1_32_sol(0).Nr(punses) / area - NA1_32_sol(0).MomZ(punses) * ypun / inerz_z + NA1_32_sol(0).MomY(punses) * zpun / inerz_y
                    NA1_34_ver_faz_sigma(punses, j) = sigma
                    NA1_34_ver_faz_tau(punses, j) = tau
                    NA1_34_ver_faz_sigid(punses, j) = Math.Sqrt(sigma ^ 2 + 3.0 * tau ^ 2)
                Next i
            Next k
        Next punses

    End Sub

    Public Function NA1_50_ver_faz_fs_(ByVal punses As Integer, ByVal punnod As Integer) As Double

        NA1_50_ver_faz_fs_ = NA1_50_fs_(MA4_acc_fyk_eff_(NA1_31_faz_spe, -1, 0) / MA4_gammaM0_(), NA1_34_ver_faz_sigid(punses, punnod))

    End Function

    Public Function NA1_50_ver_faz_controllo_(ByVal punses As Integer, ByVal punnod As Integer, Optional ByRef messaggio As String = "") As String

        ' RITORNO DELLA FUNZIONE:
        ' "SI"   "NO"
        NA1_50_ver_faz_controllo_ = "SI"
        messaggio = ""
        If NA1_50_ver_faz_fs_(punses, punnod) < 0.9999999 Then
            NA1_34_ver_msg_attivo(8) = 1
            messaggio = " 8"
            NA1_50_ver_faz_controllo_ = "NO"
        End If

    End Function

    Public Sub NA1_50_ver_faz_sigma_max(ByRef punsol As Integer, ByRef punnod As Integer)
        Call NA1_50_ver_max_tabella(NA1_34_ver_faz_sigma, 5, punsol, punnod)
    End Sub

    Public Sub NA1_50_ver_faz_tau_max(ByRef punsol As Integer, ByRef punnod As Integer)
        Call NA1_50_ver_max_tabella(NA1_34_ver_faz_tau, 5, punsol, punnod)
    End Sub

    Public Sub NA1_50_ver_faz_sigid_max(ByRef punsol As Integer, ByRef punnod As Integer)
        Call NA1_50_ver_max_tabella(NA1_34_ver_faz_sigid, 5, punsol, punnod)
    End Sub

    ''' <summary>
    ''' Sestetto e punto (0 .. ultimoPunto) del massimo valore assoluto della tabella; a parita'
    ''' resta il primo. Senza sestetti punsol e punnod restano quelli passati.
    ''' </summary>
    Private Sub NA1_50_ver_max_tabella(ByVal tabella(,) As Double, ByVal ultimoPunto As Integer, ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_massimo As Double = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To ultimoPunto
                If valore_massimo < Math.Abs(tabella(contSol, contnod)) Then
                    valore_massimo = Math.Abs(tabella(contSol, contnod))
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub

#End Region

#Region "Anima della trave"

    ''' <summary>
    ''' Larghezze efficaci dell'anima della trave principale [EC3-1-8 (6.11)]: i fazzoletti fanno da
    ''' ali della trave equivalente, saldati con gola ab e con la diffusione a 45 gradi nella
    ''' piastra (sp = 2 tp); le due zone, centrate nei fazzoletti, si sommano finche' non si
    ''' sovrappongono. Ritorna 0 se la trave non ha anima.
    ''' </summary>
    Private Function NA1_50_ver_anima_beff_() As Integer

        Dim beff_faz, interasse As Double

        NA1_34_ver_anima_twc = NA1_32_trv.a
        If NA1_34_ver_anima_twc < NULLOLOC_geometria Then
            MsgBox("Spessore dell'anima della trave non valido.", MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)
            Return 0
        End If
        beff_faz = NA1_31_faz_spe + 2.0 * Math.Sqrt(2.0) * NA1_31_sald_lato1 / Math.Sqrt(2.0) + 5.0 * (NA1_32_trv.e + NA1_32_trv.R) + 2.0 * NA1_31_pia_spe
        interasse = NA1_32_arc.b - 2.0 * NA1_31_faz_rientr - NA1_31_faz_spe
        NA1_34_ver_anima_beff_com = Math.Min(2.0 * beff_faz, interasse + beff_faz)
        ' Collegamento saldato: la larghezza a trazione e' quella a compressione [EC3-1-8 6.2.6.3(2)].
        NA1_34_ver_anima_beff_tra = NA1_34_ver_anima_beff_com
        Return 1

    End Function

    ''' <summary>
    ''' Coefficiente di interazione con il taglio per beta = 1 [EC3-1-8 prospetto 6.3].
    ''' </summary>
    Private Function NA1_50_ver_anima_omega_(ByVal beff As Double) As Double

        NA1_50_ver_anima_omega_ = 1.0 / Math.Sqrt(1.0 + 1.3 * (beff * UML * NA1_34_ver_anima_twc * UML / NA1_50_pro_I_area_taglio_anima_(NA1_32_trv)) ^ 2)

    End Function

    ''' <summary>
    ''' Anima della trave senza nervature, come anima di colonna [EC3-1-8 6.2.6.2 e 6.2.6.3]: la
    ''' verifica usa il sestetto con lo sforzo normale piu' compresso (FcwEd &lt;= 0) e quello con lo
    ''' sforzo normale piu' teso (FtwEd > 0). La resistenza a compressione e' salvata negativa.
    ''' </summary>
    Public Sub NA1_50_ver_anima_no_nervature(ByRef ritorno As Integer)

        Dim fy, dwc, beff As Double
        Dim punses As Integer

        ritorno = NA1_50_ver_anima_beff_()
        If ritorno = 0 Then Exit Sub

        fy = MA4_acc_fyk_eff_(NA1_32_trv.e, -1, 0)
        beff = NA1_34_ver_anima_beff_com
        dwc = NA1_32_trv.h - 2.0 * (NA1_32_trv.e + NA1_32_trv.R)

        '------------------------------------------------------------- compressione
        NA1_34_ver_anima_omega_com = NA1_50_ver_anima_omega_(beff)
        NA1_34_ver_anima_lambda_p = 0.932 * Math.Sqrt(beff * dwc * fy / (NA1_30_YOUNG * NA1_34_ver_anima_twc ^ 2))
        If NA1_34_ver_anima_lambda_p <= 0.72 Then
            NA1_34_ver_anima_Ro = 1.0
        Else
            NA1_34_ver_anima_Ro = (NA1_34_ver_anima_lambda_p - 0.2) / NA1_34_ver_anima_lambda_p ^ 2
        End If
        ' kwc = 1
        NA1_34_ver_anima_FcwcRd = -Math.Min(NA1_34_ver_anima_omega_com * beff * UML * NA1_34_ver_anima_twc * UML * fy / MA4_gammaM0_(), _
                                       NA1_34_ver_anima_omega_com * NA1_34_ver_anima_Ro * beff * UML * NA1_34_ver_anima_twc * UML * fy / MA4_gammaM1_())

        '------------------------------------------------------------- trazione
        NA1_34_ver_anima_omega_tra = NA1_50_ver_anima_omega_(NA1_34_ver_anima_beff_tra)
        NA1_34_ver_anima_FtwcRd = NA1_34_ver_anima_omega_tra * NA1_34_ver_anima_beff_tra * UML * NA1_34_ver_anima_twc * UML * fy / MA4_gammaM0_()

        '------------------------------------------------------------- azioni
        NA1_34_ver_anima_punses_com = 0
        NA1_34_ver_anima_punses_tra = 0
        NA1_34_ver_anima_FcwEd = 0.0
        NA1_34_ver_anima_FtwEd = 0.0
        For punses = 0 To NA1_32_sol(0).Numero - 1
            If punses = 0 OrElse NA1_32_sol(0).Nr(punses) < NA1_34_ver_anima_FcwEd Then
                NA1_34_ver_anima_FcwEd = NA1_32_sol(0).Nr(punses)
                NA1_34_ver_anima_punses_com = punses
            End If
            If punses = 0 OrElse NA1_32_sol(0).Nr(punses) > NA1_34_ver_anima_FtwEd Then
                NA1_34_ver_anima_FtwEd = NA1_32_sol(0).Nr(punses)
                NA1_34_ver_anima_punses_tra = punses
            End If
        Next punses

    End Sub

    ''' <summary>
    ''' Anima con una nervatura in mezzeria: sezione a croce fatta dall'anima (larghezza efficace
    ''' lungo Z) e dalle due nervature (larghezza dell'ala lungo Y), in pressoflessione deviata con
    ''' taglio e torsione. Cinque punti: 0 centro, 1 e 2 estremi dell'anima, 3 e 4 estremi delle
    ''' nervature.
    ''' </summary>
    Public Sub NA1_50_ver_anima_una_nervatura(ByRef ritorno As Integer)

        Dim tw, ts, bs, beff As Double
        Dim area, inerz_y, inerz_z, inerz_t As Double
        Dim zpun(4), ypun(4) As Double
        Dim punses, j As Integer

        ritorno = NA1_50_ver_anima_beff_()
        If ritorno = 0 Then Exit Sub

        tw = NA1_34_ver_anima_twc * UML
        ts = NA1_31_nerv_spe * UML
        bs = NA1_32_trv.b * UML
        If ts < NULLOLOC_geometria Or bs <= tw Then
            MsgBox("Geometria delle nervature non valida.", MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End If

        For punses = 0 To NA1_32_sol(0).Numero - 1
            ' La larghezza efficace segue il segno dello sforzo normale, come nella relazione.
            If NA1_32_sol(0).Nr(punses) > 0.0 Then
                beff = NA1_34_ver_anima_beff_tra * UML
            Else
                beff = NA1_34_ver_anima_beff_com * UML
            End If
            area = beff * tw + (bs - tw) * ts
            inerz_y = tw * beff ^ 3 / 12.0 + (bs - tw) * ts ^ 3 / 12.0
            inerz_z = ts * (bs ^ 3 - tw ^ 3) / 12.0 + beff * tw ^ 3 / 12.0
            inerz_t = (beff * tw ^ 3 + bs * ts ^ 3) / 3.0

            zpun(1) = beff / 2.0 : zpun(2) = -beff / 2.0
            ypun(3) = bs / 2.0 : ypun(4) = -bs / 2.0
            For j = 0 To 4
                NA1_34_ver_ani_1ne_sigma(punses, j) = NA1_32_sol(0).Nr(punses) / area + NA1_32_sol(0).MomY(punses) * zpun(j) / inerz_y - NA1_32_sol(0).MomZ(punses) * ypun(j) / inerz_z
            Next j
            ' Al centro il taglio di Ty (sulle nervature) e di Tz (sull'anima) piu' la torsione.
            NA1_34_ver_ani_1ne_tau(punses) = Math.Sqrt((NA1_32_sol(0).Ty(punses) / (bs * ts)) ^ 2 + (NA1_32_sol(0).Tz(punses) / (beff * tw)) ^ 2) + _
                                             Math.Abs(NA1_32_sol(0).MomT(punses)) * Math.Max(tw, ts) / inerz_t
            NA1_34_ver_ani_1ne_sigid(punses) = 0.0
            For j = 0 To 4
                NA1_34_ver_ani_1ne_sigid(punses) = Math.Max(NA1_34_ver_ani_1ne_sigid(punses), NA1_50_ver_ani_1ne_sigid_(punses, j))
            Next j
        Next punses

    End Sub

    ''' <summary>
    ''' Le estremita' dei bracci sono bordi liberi: la tensione tangenziale vi si annulla.
    ''' </summary>
    Public Function NA1_50_ver_ani_1ne_tau_(ByVal punses As Integer, ByVal punnod As Integer) As Double

        If punnod = 0 Then
            NA1_50_ver_ani_1ne_tau_ = NA1_34_ver_ani_1ne_tau(punses)
        Else
            NA1_50_ver_ani_1ne_tau_ = 0.0
        End If

    End Function

    Public Function NA1_50_ver_ani_1ne_sigid_(ByVal punses As Integer, ByVal punnod As Integer) As Double

        NA1_50_ver_ani_1ne_sigid_ = Math.Sqrt(NA1_34_ver_ani_1ne_sigma(punses, punnod) ^ 2 + 3.0 * NA1_50_ver_ani_1ne_tau_(punses, punnod) ^ 2)

    End Function

    Public Function NA1_50_ver_ani_1ne_fs_(ByVal punses As Integer, ByVal punnod As Integer) As Double

        NA1_50_ver_ani_1ne_fs_ = NA1_50_fs_(MA4_acc_fyk_eff_(Math.Min(NA1_31_nerv_spe, NA1_32_trv.a), -1, 0) / MA4_gammaM0_(), NA1_50_ver_ani_1ne_sigid_(punses, punnod))

    End Function

    Public Function NA1_50_ver_ani_1ne_controllo_(ByVal punses As Integer, ByVal punnod As Integer, Optional ByRef messaggio As String = "") As String

        ' RITORNO DELLA FUNZIONE:
        ' "SI"   "NO"
        NA1_50_ver_ani_1ne_controllo_ = "SI"
        messaggio = ""
        If NA1_50_ver_ani_1ne_fs_(punses, punnod) < 0.9999999 Then
            NA1_34_ver_msg_attivo(11) = 1
            messaggio = " 11"
            NA1_50_ver_ani_1ne_controllo_ = "NO"
        End If

    End Function

    Public Sub NA1_50_ver_ani_1ne_sigma_max(ByRef punsol As Integer, ByRef punnod As Integer)
        Call NA1_50_ver_max_tabella(NA1_34_ver_ani_1ne_sigma, 4, punsol, punnod)
    End Sub

    Public Sub NA1_50_ver_ani_1ne_ttau_max(ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol As Integer
        Dim valore_massimo As Double = -1

        ' Solo il centro porta tensioni tangenziali.
        For contSol = 0 To NA1_32_sol(0).Numero - 1
            If valore_massimo < Math.Abs(NA1_34_ver_ani_1ne_tau(contSol)) Then
                valore_massimo = Math.Abs(NA1_34_ver_ani_1ne_tau(contSol))
                punsol = contSol
                punnod = 0
            End If
        Next

    End Sub

    Public Sub NA1_50_ver_ani_1ne_sigide_max(ByRef punsol As Integer, ByRef punnod As Integer)

        Dim contSol, contnod As Integer
        Dim valore_massimo As Double = -1

        For contSol = 0 To NA1_32_sol(0).Numero - 1
            For contnod = 0 To 4
                If valore_massimo < NA1_50_ver_ani_1ne_sigid_(contSol, contnod) Then
                    valore_massimo = NA1_50_ver_ani_1ne_sigid_(contSol, contnod)
                    punsol = contSol
                    punnod = contnod
                End If
            Next
        Next

    End Sub

#End Region

#Region "Flangia della trave"

    ''' <summary>
    ''' Flessione della flangia superiore della trave come elemento a T equivalente [EC3-1-8 6.2.4
    ''' e 6.2.6.4]: due file di due bulloni (a Z = +-(pia_larg/2 - e1)) ai lati dell'anima. Le otto
    ''' lunghezze efficaci di una fila (0-3 fila interna, 4-7 fila d'estremita' con
    ''' flan_fine_trave = 1; pari circolari, dispari non circolari; 0, 1, 4, 5 fila individuale, gli
    ''' altri fila in un gruppo) seguono il prospetto 6.4, o il 6.5 con le nervature (fila accanto a
    ''' una nervatura: il gruppo non e' ammesso).
    ''' </summary>
    Public Sub NA1_50_ver_flangia_principale(ByRef ritorno As Integer)

        Dim emme, enne, e0, p, e1, fy, tf As Double
        Dim alfa_m As Double
        Dim ammesso(7) As Boolean
        Dim i As Integer

        ritorno = 1
        emme = NA1_31_pia_alt / 2.0 - NA1_31_bul_e2 - NA1_32_trv.a / 2.0 - 0.8 * NA1_32_trv.R
        e0 = NA1_32_trv.b / 2.0 - (NA1_31_pia_alt / 2.0 - NA1_31_bul_e2)
        p = NA1_31_pia_larg - 2.0 * NA1_31_bul_e1
        e1 = NA1_31_bul_e1
        If emme < NULLOLOC_geometria Or e0 < NULLOLOC_geometria Then
            MsgBox("Posizione dei bulloni incompatibile con l'anima o con l'ala della trave.", MsgBoxStyle.Exclamation, p_gest.gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End If
        enne = Math.Min(e0, 1.25 * emme)
        NA1_34_ver_flangia_leff_emme = emme
        NA1_34_ver_flangia_leff_enne = enne
        NA1_34_ver_flangia_leff_e0 = e0
        NA1_34_ver_flangia_leff_p = p

        For i = 0 To 7
            ammesso(i) = (i < 4 And NA1_31_flan_fine_trave <> 1) Or (i >= 4 And NA1_31_flan_fine_trave = 1)
        Next i

        If NA1_31_nerv_num = 0 Then
            '----------------------------------------------------- prospetto 6.4
            NA1_34_ver_flangia_leff_val(0) = 2.0 * Math.PI * emme
            NA1_34_ver_flangia_leff_val(1) = 4.0 * emme + 1.25 * e0
            NA1_34_ver_flangia_leff_val(2) = Math.PI * emme + p
            NA1_34_ver_flangia_leff_val(3) = 2.0 * emme + 0.625 * e0 + 0.5 * p
            NA1_34_ver_flangia_leff_val(4) = Math.Min(2.0 * Math.PI * emme, Math.PI * emme + 2.0 * e1)
            NA1_34_ver_flangia_leff_val(5) = Math.Min(4.0 * emme + 1.25 * e0, 2.0 * emme + 0.625 * e0 + e1)
            NA1_34_ver_flangia_leff_val(6) = Math.Min(Math.PI * emme + p, 2.0 * e1 + p)
            NA1_34_ver_flangia_leff_val(7) = Math.Min(2.0 * emme + 0.625 * e0 + 0.5 * p, e1 + 0.5 * p)
        Else
            '----------------------------------------------------- prospetto 6.5, fila accanto alla nervatura
            If NA1_31_nerv_num = 1 Then
                ' nervatura in mezzeria, tra le due file
                NA1_34_ver_flangia_leff_emm2 = NA1_31_pia_larg / 2.0 - NA1_31_bul_e1 - NA1_31_nerv_spe / 2.0 - 0.8 * NA1_31_sald_lato2
            Else
                ' nervature sotto i fazzoletti
                NA1_34_ver_flangia_leff_emm2 = Math.Abs(NA1_31_pia_larg / 2.0 - NA1_31_bul_e1 - (NA1_32_arc.b / 2.0 - NA1_31_faz_rientr - NA1_31_nerv_spe / 2.0)) - NA1_31_nerv_spe / 2.0 - 0.8 * NA1_31_sald_lato2
            End If
            NA1_34_ver_flangia_leff_emm2 = Math.Max(NA1_34_ver_flangia_leff_emm2, 0.0)
            NA1_34_ver_flangia_leff_lambda1 = emme / (emme + e0)
            NA1_34_ver_flangia_leff_lambda2 = NA1_34_ver_flangia_leff_emm2 / (emme + e0)
            NA1_34_ver_flangia_leff_alfa = NA1_50_ver_flangia_leff_alfa_(NA1_34_ver_flangia_leff_lambda1, NA1_34_ver_flangia_leff_lambda2)
            alfa_m = NA1_34_ver_flangia_leff_alfa * emme
            NA1_34_ver_flangia_leff_val(0) = 2.0 * Math.PI * emme
            NA1_34_ver_flangia_leff_val(1) = alfa_m
            NA1_34_ver_flangia_leff_val(2) = Math.PI * emme + p
            NA1_34_ver_flangia_leff_val(3) = 0.5 * p + alfa_m - (2.0 * emme + 0.625 * e0)
            NA1_34_ver_flangia_leff_val(4) = Math.Min(2.0 * Math.PI * emme, Math.PI * emme + 2.0 * e1)
            NA1_34_ver_flangia_leff_val(5) = e1 + alfa_m - (2.0 * emme + 0.625 * e0)
            NA1_34_ver_flangia_leff_val(6) = Math.Min(Math.PI * emme + p, 2.0 * e1 + p)
            NA1_34_ver_flangia_leff_val(7) = Math.Min(0.5 * p + alfa_m - (2.0 * emme + 0.625 * e0), e1 + 0.5 * p)
            For i = 0 To 7
                If NA1_50_ver_flangia_leff_fila_individuale_da_percorso_(i) = 0 Then ammesso(i) = False
            Next i
        End If

        '--------------------------------------------------------- percorsi determinanti
        NA1_34_ver_flangia_leff_punmin(0) = -1
        NA1_34_ver_flangia_leff_punmin(1) = -1
        NA1_34_ver_flangia_leff_punmin(2) = -1
        For i = 0 To 7
            If ammesso(i) Then
                ' modo 1: il minimo fra tutti i percorsi
                If NA1_34_ver_flangia_leff_punmin(1) = -1 OrElse NA1_34_ver_flangia_leff_val(i) < NA1_34_ver_flangia_leff_val(NA1_34_ver_flangia_leff_punmin(1)) Then
                    NA1_34_ver_flangia_leff_punmin(1) = i
                End If
                ' modo 2: il minimo fra i percorsi non circolari
                If NA1_50_ver_flangia_leff_circolare_da_percorso_(i) = 0 AndAlso _
                   (NA1_34_ver_flangia_leff_punmin(2) = -1 OrElse NA1_34_ver_flangia_leff_val(i) < NA1_34_ver_flangia_leff_val(NA1_34_ver_flangia_leff_punmin(2))) Then
                    NA1_34_ver_flangia_leff_punmin(2) = i
                End If
            End If
        Next i
        NA1_34_ver_flangia_leff_punmin(0) = NA1_34_ver_flangia_leff_punmin(1)

        '--------------------------------------------------------- resistenze
        tf = NA1_32_trv.e
        fy = MA4_acc_fyk_eff_(tf, -1, 0)
        For i = 1 To 2
            NA1_34_ver_flangia_MplRd(i) = 0.25 * Math.Max(NA1_34_ver_flangia_leff_val(NA1_34_ver_flangia_leff_punmin(i)), 0.0) * UML * (tf * UML) ^ 2 * fy / MA4_gammaM0_()
        Next i
        NA1_34_ver_flangia_FT1Rd = 4.0 * NA1_34_ver_flangia_MplRd(1) / (emme * UML)
        NA1_34_ver_flangia_FT2Rd = (2.0 * NA1_34_ver_flangia_MplRd(2) + enne * UML * 2.0 * NA1_34_ver_bul_FtRd) / ((emme + enne) * UML)
        NA1_34_ver_flangia_FT12Rd = 2.0 * NA1_34_ver_flangia_MplRd(1) / (emme * UML)

    End Sub

    ''' <summary>
    ''' Coefficiente alfa della figura 6.11 dell'EC3-1-8 (fra 4.45 e 8), dalle curve approssimate
    ''' lambda2 = lambda2lim (lambda1lim / lambda1)^(alfa / radq 2) oltre lambda1lim = 1.25 / (alfa -
    ''' 2.75), con lambda2lim = alfa lambda1lim / 2 e lambda2 = lambda2lim prima di lambda1lim.
    ''' </summary>
    Public Function NA1_50_ver_flangia_leff_alfa_(ByVal lambda1 As Double, ByVal lambda2 As Double) As Double

        Dim alfa_inf As Double = 4.45
        Dim alfa_sup As Double = 8.0
        Dim alfa As Double
        Dim i As Integer

        If NA1_50_ver_flangia_curva_alfa_(alfa_sup, lambda1) >= lambda2 Then Return alfa_sup
        If NA1_50_ver_flangia_curva_alfa_(alfa_inf, lambda1) <= lambda2 Then Return alfa_inf
        For i = 1 To 60
            alfa = (alfa_inf + alfa_sup) / 2.0
            If NA1_50_ver_flangia_curva_alfa_(alfa, lambda1) > lambda2 Then
                alfa_inf = alfa
            Else
                alfa_sup = alfa
            End If
        Next i
        Return (alfa_inf + alfa_sup) / 2.0

    End Function

    Private Function NA1_50_ver_flangia_curva_alfa_(ByVal alfa As Double, ByVal lambda1 As Double) As Double

        Dim lambda1lim, lambda2lim As Double

        lambda1lim = 1.25 / (alfa - 2.75)
        lambda2lim = alfa * lambda1lim / 2.0
        If lambda1 <= lambda1lim Then Return lambda2lim
        Return lambda2lim * (lambda1lim / lambda1) ^ (alfa / Math.Sqrt(2.0))

    End Function

    Private Function NA1_50_ver_flangia_leff_fila_individuale_da_percorso_(ByVal percorso As Integer) As Integer

        If percorso = 0 Or percorso = 1 Or percorso = 4 Or percorso = 5 Then Return 1
        Return 0

    End Function

    Private Function NA1_50_ver_flangia_leff_circolare_da_percorso_(ByVal percorso As Integer) As Integer

        If percorso >= 0 And percorso Mod 2 = 0 Then Return 1
        Return 0

    End Function

    ''' <summary>
    ''' Resistenza del modo 3 (rottura dei bulloni): i due bulloni della fila.
    ''' </summary>
    Private Function NA1_50_ver_flangia_FT3Rd_() As Double

        Return 2.0 * NA1_34_ver_bul_FtRd

    End Function

    ''' <summary>
    ''' Resistenza adottata: senza forze di contatto (flan_forze_contatto = 0) il minimo fra il
    ''' modo 1-2 e il modo 3, con le forze di contatto il minimo fra i modi 1, 2 e 3.
    ''' </summary>
    Public Function NA1_50_ver_flangia_FTRd_prevalente_() As Double

        If NA1_31_flan_forze_contatto = 0 Then
            Return Math.Min(NA1_34_ver_flangia_FT12Rd, NA1_50_ver_flangia_FT3Rd_())
        End If
        Return Math.Min(Math.Min(NA1_34_ver_flangia_FT1Rd, NA1_34_ver_flangia_FT2Rd), NA1_50_ver_flangia_FT3Rd_())

    End Function

    ''' <summary>
    ''' 2 quando prevale il modo 2 (con le forze di contatto), altrimenti 1: indice di
    ''' NA1_34_ver_flangia_leff_punmin del percorso che si riporta.
    ''' </summary>
    Public Function NA1_50_ver_flangia_leff_modo_prevalente_() As Integer

        If NA1_31_flan_forze_contatto <> 0 AndAlso NA1_34_ver_flangia_FT2Rd < NA1_34_ver_flangia_FT1Rd Then Return 2
        Return 1

    End Function

    Public Function NA1_50_ver_flangia_leff_fila_individuale_(ByVal modo As Integer) As Integer

        Return NA1_50_ver_flangia_leff_fila_individuale_da_percorso_(NA1_34_ver_flangia_leff_punmin(modo))

    End Function

    Public Function NA1_50_ver_flangia_leff_perc_circolare_(ByVal modo As Integer) As Integer

        Return NA1_50_ver_flangia_leff_circolare_da_percorso_(NA1_34_ver_flangia_leff_punmin(modo))

    End Function

#End Region

End Module
