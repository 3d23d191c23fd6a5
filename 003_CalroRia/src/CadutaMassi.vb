' Builds and drives a form that edits analysis inputs, runs the calculation and primes a timed
' animation of its results. The constructor and the Load handler hold m_DisattivaEvento True while
' controls are created and filled, and clear it only afterwards. Load calls ImpostaTuttoCM first,
' which sets each numeric control's quantity, rounding and unit index, and then AggiornaTuttoCM,
' which copies the shared cm_ values into those controls. Ctrl key shortcuts run the analysis,
' redraw, fit the view, toggle vertex moving, or set the time step, end time and start flag that
' the animation reads.
Imports MideVan
Imports MideVan.Geo.Gui

Partial Public Class CadutaMassi
    Inherits System.Windows.Forms.Form

    Sub New()

        m_DisattivaEvento = True

        InitializeComponent()

        m_DisattivaEvento = False
        ' Font scaling runs after InitializeComponent so that the controls it scales already
        ' exist.
        WGui.ScalaFontDpi(Me, 96)


    End Sub

    ''' <summary>
    ''' Only Ctrl combinations are handled. Each command in the first Select exits the handler, so
    ''' the second Select only sees keys that the first one did not match.
    ''' </summary>
    Private Sub CadutaMassi_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        'Se combinazione di tasti e CTRL premuto allora
        If e.Control = True Then
            Select Case e.KeyCode
                Case Keys.A 'Analizza
                    ' The slope is checked before the calculation, and the redraw comes last so
                    ' the drawing shows the new results.
                    ControllaVersante()
                    EseguiCalcolo(Me)
                    RidisegnaTutto()
                    Exit Sub

                Case Keys.R 'Reset di tutto
                    RidisegnaTutto()
                    Exit Sub
                Case Keys.O
                    cad_cm.CadVistaOttimizza()
                    Exit Sub
                Case Keys.S 'Sposta Vertici bloccato su Versante
                    ' Setting Checked raises the checkbox's CheckedChanged event, so the shortcut
                    ' has the same effect as clicking it.
                    If cb_spostVert.Checked = True Then
                        cb_spostVert.Checked = False
                    Else
                        cb_spostVert.Checked = True
                    End If
                    Exit Sub
            End Select

            'Se sono qui allora non è un comando noto allora controllo con lista dei simboli possibili

            Select Case e.KeyCode
                ' Ctrl+Q runs the full analysis and then only prepares the animation state; it
                ' ends by raising cm_tr_avvio rather than playing anything itself.
                Case Keys.Q

                    'Esegue Simulazione Timer a 50 ms
                    ControllaVersante()
                    EseguiCalcolo(Me)
                    RidisegnaTutto()


                    ' The step per tick is derived from this interval. For example, 50 ms gives
                    ' 0.05 s, and with cm_tr_sc = 2 each tick advances 0.1 in simulated time. The
                    ' / operator is floating-point division, so nothing is truncated.
                    Timer1.Interval = 50

                    'Passo di tempo
                    cm_tr_dt = (Timer1.Interval / 1000) * cm_tr_sc

                    'Fine Simulazione
                    cm_tr_tMax = 0
                    ' With no result object, cm_tr_tMax stays 0.
                    If cm_cin_rm IsNot Nothing Then
                        cm_tr_tMax = cm_cin_rm.TempoMassimo
                    End If

                    ' Time and the index are reset so the animation always restarts from the
                    ' beginning.
                    cm_tr_t = 0
                    cm_tr_ir = 0
                    'Setto var di avvio animazione
                    cm_tr_avvio = True

            End Select
        End If

    End Sub

    Private Sub CadutaMassi_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'DisattivaEvento
        m_DisattivaEvento = True

        'Disattiva Animazione
        cm_tr_avvio = False

        'Resetto form opzioni 
        'Posizione Panel dati/griglie Sx
        CtrPancolonna_dati.Location = New Point(0, 0)
        ' Width is copied from the parent's client area once, and the anchor then keeps the panel
        ' stretched as the parent resizes.
        CtrPancolonna_dati.Width = CtrPancolonna_dati.Parent.ClientRectangle.Width
        CtrPancolonna_dati.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

        'Carica Tutte le UM Del CadMassi
        ImpostaTuttoCM()
        'Aggiorna Dati CadMassi

        AggiornaTuttoCM()

        'AttivaEvento
        m_DisattivaEvento = False

        ' The redraw and the view fit run after the flag is cleared, once every control holds its
        ' loaded value.
        RidisegnaTutto()

        'Ottimizza Vista
        cad_cm.CadVistaOttimizza(20)

    End Sub

    ''' <summary>
    ''' Must run before AggiornaTuttoCM so values are shown in the configured units. c_M_P gets no
    ''' rounding setting, and c_ris_stopXen and num_cspro get no unit index.
    ''' </summary>
    Public Sub ImpostaTuttoCM()

        c_M_x.NumGrandezza = UMisGrandezza.Lunghezza : c_M_x.NumOpzioni.Arrotondamento = 0 : c_M_x.NumIndiceUnita = 1
        c_M_y.NumGrandezza = UMisGrandezza.Lunghezza : c_M_y.NumOpzioni.Arrotondamento = 0 : c_M_y.NumIndiceUnita = 1
        c_M_xi.NumGrandezza = UMisGrandezza.Lunghezza : c_M_xi.NumOpzioni.Arrotondamento = 0 : c_M_xi.NumIndiceUnita = 1
        c_M_yi.NumGrandezza = UMisGrandezza.Lunghezza : c_M_yi.NumOpzioni.Arrotondamento = 0 : c_M_yi.NumIndiceUnita = 1
        c_M_Vh.NumGrandezza = UMisGrandezza.Velocita : c_M_Vh.NumOpzioni.Arrotondamento = 0 : c_M_Vh.NumIndiceUnita = 2
        c_M_Vv.NumGrandezza = UMisGrandezza.Velocita : c_M_Vv.NumOpzioni.Arrotondamento = 0 : c_M_Vv.NumIndiceUnita = 2
        c_M_P.NumGrandezza = UMisGrandezza.PesoDiVolume : c_M_P.NumIndiceUnita = 1

        'STD
        c_M_Vh_sdv.NumGrandezza = UMisGrandezza.Velocita : c_M_Vh_sdv.NumOpzioni.Arrotondamento = 0 : c_M_Vh_sdv.NumIndiceUnita = 2
        c_M_Vv_sdv.NumGrandezza = UMisGrandezza.Velocita : c_M_Vv_sdv.NumOpzioni.Arrotondamento = 0 : c_M_Vv_sdv.NumIndiceUnita = 2

        'Risultati
        c_ris_scivXtem.NumGrandezza = UMisGrandezza.Tempo : c_ris_scivXtem.NumOpzioni.Arrotondamento = 0 : c_ris_scivXtem.NumIndiceUnita = 0
        c_ris_scivXdis.NumGrandezza = UMisGrandezza.Nessuna : c_ris_scivXdis.NumOpzioni.Arrotondamento = 0 : c_ris_scivXdis.NumIndiceUnita = 2
        c_ris_scivXvel.NumGrandezza = UMisGrandezza.Velocita : c_ris_scivXvel.NumOpzioni.Arrotondamento = 0 : c_ris_scivXvel.NumIndiceUnita = 2
        c_ris_stopXvel.NumGrandezza = UMisGrandezza.Velocita : c_ris_stopXvel.NumOpzioni.Arrotondamento = 0 : c_ris_stopXvel.NumIndiceUnita = 2
        c_ris_stopXen.NumGrandezza = UMisGrandezza.Nessuna : c_ris_stopXen.NumOpzioni.Arrotondamento = 0

        'Traiet Per Sec
        num_cspro.NumGrandezza = UMisGrandezza.Nessuna : num_cspro.NumOpzioni.Arrotondamento = 0

    End Sub
    Public Sub AggiornaTuttoCM()

        'Colori
        lb_col_sfondo.BackColor = Color.White
        lb_col_bar.BackColor = cm_col_bar
        lb_col_traMax.BackColor = cm_col_traMax
        lb_col_traMin.BackColor = cm_col_traMin
        lb_col_traMed.BackColor = cm_col_traMedia
        lb_col_enerMax.BackColor = cm_col_grafMax
        lb_col_enerMin.BackColor = cm_col_grafMin
        lb_col_enerMed.BackColor = cm_col_grafMedia

        AggiornaControlliGrigliaTipTer()


        'Elementi Versante
        AggiornaControlliGrigliaVersante()

        ' A cm_mas_tipo of 0 selects point drawing, and any other value clears it. The second
        ' coordinate pair is editable only when point drawing is off.
        If cm_mas_tipo = 0 Then
            'Disegna Su Punto
            cb_disg_puntiforme.Checked = True
        Else
            cb_disg_puntiforme.Checked = False
        End If
        c_M_xi.Enabled = Not cb_disg_puntiforme.Checked
        c_M_yi.Enabled = Not cb_disg_puntiforme.Checked
        c_M_x.NumValore = cm_mas_X0
        c_M_y.NumValore = cm_mas_Z0
        c_M_xi.NumValore = cm_mas_X1
        c_M_yi.NumValore = cm_mas_Z1

        c_M_P.NumValore = cm_mas_di_pv

        c_M_Di.NumValore = cm_mas_di_d
        c_M_Di_sdv.NumValore = cm_mas_di_d_Sdev
        c_M_num.NumValore = cm_mas_di_num
        c_M_Vh.NumValore = cm_mas_di_velH
        c_M_Vh_sdv.NumValore = cm_mas_di_velH_Sdev
        c_M_Vv.NumValore = cm_mas_di_velV
        c_M_Vv_sdv.NumValore = cm_mas_di_velV_Sdev

        AggiornaControlliGrigliaBarriere()
        ' All six barrier fields are disabled first. Only the final branch, reached for any
        ' cm_bar_tipo other than 0 or 1, re-enables Rn and Rt. The deviation fields and De stay
        ' disabled in every case.
        c_bar_Rn.Enabled = False
        c_bar_Rn_sdv.Enabled = False
        c_bar_Rt.Enabled = False
        c_bar_Rt_sdv.Enabled = False
        c_bar_De.Enabled = False
        c_bar_De_sdv.Enabled = False
        ' All three radio buttons are set explicitly, not just the selected one, so no earlier
        ' state survives.
        If cm_bar_tipo = 0 Then
            rb_bar_tipo_0.Checked = True
            rb_bar_tipo_1.Checked = False
            rb_bar_tipo_2.Checked = False
        ElseIf cm_bar_tipo = 1 Then
            rb_bar_tipo_1.Checked = True
            rb_bar_tipo_0.Checked = False
            rb_bar_tipo_2.Checked = False

        Else
            rb_bar_tipo_2.Checked = True
            rb_bar_tipo_1.Checked = False
            rb_bar_tipo_0.Checked = False
            c_bar_Rn.Enabled = True
            c_bar_Rt.Enabled = True

        End If

        c_bar_Rn.NumValore = cm_bar_Rn
        c_bar_Rn_sdv.NumValore = cm_bar_Rn_Sdv
        c_bar_Rt.NumValore = cm_bar_Rt
        c_bar_Rt_sdv.NumValore = cm_bar_Rt_Sdv
        c_bar_De.NumValore = cm_bar_De
        c_bar_De_sdv.NumValore = cm_bar_De_Sdv


        'Traiettorie blocco
        If cm_opz_scarto = 1 Then
            rb_ris_scartoNul.Checked = False
            rb_ris_scartoFis.Checked = True
            rb_ris_scartoAle.Checked = False
        ElseIf cm_opz_scarto = 2 Then
            rb_ris_scartoNul.Checked = False
            rb_ris_scartoFis.Checked = False
            rb_ris_scartoAle.Checked = True
        Else
            rb_ris_scartoNul.Checked = True
            rb_ris_scartoFis.Checked = False
            rb_ris_scartoAle.Checked = False
        End If

        c_ris_scivXtem.NumValore = cm_opz_scivse_tem
        c_ris_scivXdis.NumValore = cm_opz_scivse_dis
        c_ris_scivXvel.NumValore = cm_opz_scivse_vel

        ' A value of 0 selects the velocity criterion and 1 the energy criterion. Any other value
        ' selects both.
        If cm_opz_risStop = 0 Then
            rb_ris_stopXen.Checked = False
            rb_ris_stopXvel.Checked = True
            rb_ris_stopXentrambi.Checked = False
        ElseIf cm_opz_risStop = 1 Then
            rb_ris_stopXen.Checked = True
            rb_ris_stopXvel.Checked = False
            rb_ris_stopXentrambi.Checked = False
        Else
            rb_ris_stopXen.Checked = False
            rb_ris_stopXvel.Checked = False
            rb_ris_stopXentrambi.Checked = True
        End If

        c_ris_stopXvel.NumValore = cm_opz_risStop_vel
        ' The stored energy is 1000 times the displayed figure, so for example 5000 is shown as 5.
        c_ris_stopXen.NumValore = cm_opz_risStop_en / 1000

    End Sub

End Class
