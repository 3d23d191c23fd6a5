' Builds and drives the main drawing window: the constructor prepares snap settings, layers,
' sample data, scale and the first full redraw, the resize overrides refit the view, and FunzAvvia
' starts an interactive command. FunzAvvia always takes a backup, cancels any running command,
' clears the shared working fields (f_pun, the two index buffers, f_d0/f_d1, f_i0/f_i1, f_s0/f_s1)
' and only then records the new command in f_funatt. Each command then checks its preconditions,
' checks its toolbar button and puts a prompt in the status bar; a failed check calls FunzAnnulla
' and returns.
Imports MideVan

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True and is cleared only as the constructor's last step but one, so it is True
    ''' exactly while the form is still being initialised.
    ''' </summary>
    Private m_eventoff As Boolean = True
    ''' <summary>
    ''' Captured at field initialisation, before the constructor can maximise the window, so the
    ''' first OnResize after maximising sees a state change.
    ''' </summary>
    Private m_wsold As FormWindowState = Me.WindowState


    Sub New()

        InitializeComponent()

        ' The first global boolean parameter chooses whether the form opens maximised.
        If g_dp.ParGlo(0).ParBoolean(0) Then Me.WindowState = FormWindowState.Maximized


        If g_dp.DemoAttiva Then
            Me.ModalitàDEMOToolStripMenuItem.Enabled = True
        Else
            Me.ModalitàDEMOToolStripMenuItem.Enabled = False
        End If

        ' Backups are cleared and the snap trap is switched off before the snap fields are
        ' written; CadImpostaTrappola switches it back on afterwards.
        Me.backUpEliminaTutti()
        Me.CadSpegniTrappola()



        ' String.Format with "{0}" renders 0.0 as "0" and 1.0 as "1", giving a snap origin of (0,
        ' 0) and a step of 1 on each axis.
        Me.sgnaps_x0.Text = String.Format("{0}", 0.0)
        Me.sgnaps_y0.Text = String.Format("{0}", 0.0)
        Me.sgnaps_px.Text = String.Format("{0}", 1.0)
        Me.sgnaps_py.Text = String.Format("{0}", 1.0)
        Me.sgnaps.Checked = True
        Me.sgnaps_griglia.Checked = True
        Me.sgnaps_elenodi.Checked = True

        Me.CadImpostaTrappola()
        Me.OrigineAssi.Checked = True
        Me.AssiLimiti.Checked = True
        ' The drawing is emptied and layers recreated before the sample data is generated, and
        ' CadImpostaScala runs only after the data exists, so the scale is computed from that
        ' data.
        Me.m_minicad.CadSvuotaTutto(False)
        CadCreaLayer(Me.m_minicad)


        GeneraDatiEsempio()

        Me.CadImpostaScala()

        Me.CadDisegnaTutto(True)

        ' Leaving no active command lets the first FunzAvvia call skip FunzAnnulla.
        f_funatt = NumeroFunzione.Nessuna
        Me.sb_pan1.Text = "Nessuna normativa selezionata"
        Me.cb_metodi.Visible = False
        Me.cb_metodi.Visible = False

        ' In demo mode the view is fitted to the sample data straight away.
        If g_dp.DemoAttiva Then
            Me.m_minicad.CadVistaOttimizza()
        End If
        Me.Text = g_dp.IntestazioneProgramma
        m_eventoff = False
        If g_dp.ParGlo(0).ParBoolean(1) Then WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' OnResize fires repeatedly while dragging, so the view is refitted here only when the window
    ''' state changes (maximise, restore, minimise); drag resizing is handled once in OnResizeEnd.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If Me.WindowState <> m_wsold Then
            Me.m_minicad.CadVistaOttimizza()
            m_wsold = Me.WindowState
        End If
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)
        MyBase.OnResizeEnd(e)
        Me.m_minicad.CadVistaOttimizza()
    End Sub

    ''' <summary>
    ''' Points and integer-pair buffers collected during a command; FunzAvvia empties all three at
    ''' each start.
    ''' </summary>
    Private f_pun As New G2dInsPunti
    Private f_ipunistr As New SDaTBuffer(Of GenCoppiaStr(Of Integer, Integer))
    Private f_ipuninte As New SDaTBuffer(Of GenCoppiaStr(Of Integer, Integer))
    Private bk_nomefile As New SDaVetStringhe

    Private WithEvents of_int As Interventi
    Private WithEvents of_rin As ScaviRinterri

    Private Sub FunzAvvia(ByVal inf As NumeroFunzione)
        ' The backup is taken before any check, so it exists even when the command is rejected
        ' below.
        Me.BackUpCrea()
        If f_funatt <> NumeroFunzione.Nessuna Then Me.FunzAnnulla()
        Me.m_minicad.CadTrappolaPuntoChiave = G2dPunto.Zero
        f_indat = 0
        f_pun.Svuota()
        f_ipunistr.Svuota()
        f_ipuninte.Svuota()
        f_d0 = 0.0
        f_d1 = 0.0
        ' -1 marks "no index chosen yet", while 0.0 and String.Empty reset the numeric and text
        ' slots.
        f_i0 = -1
        f_i1 = -1
        f_s0 = String.Empty
        f_s1 = String.Empty
        f_funatt = inf

        Select Case f_funatt
            Case NumeroFunzione.DisegnaStratoPolilinea
                ' With gp_numstra at 2 or more, demo mode refuses a third stratum; FunzAnnulla
                ' undoes the setup above before returning.
                If g_dp.DemoAttiva AndAlso gp_numstra > 1 Then
                    MessageBox.Show("In versione demo non è possibile inserire" & vbCrLf & "più di due strati.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.FunzAnnulla()
                    Exit Sub
                End If
                Me.Polilinea.Checked = True
                Me.sb_pan1.Text = "Inserire coordinate del punto 1"
            Case NumeroFunzione.AggiungiPuntoForbice
                ' Adding, moving and deleting points or strata all require at least one stratum,
                ' so gp_numstra of 0 or less rejects them before any toolbar button is checked.
                If gp_numstra <= 0 Then
                    MessageBox.Show("Impossibile aggiungere punti perchè" & vbCrLf & "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.FunzAnnulla()
                    Exit Sub
                End If
                Me.Taglia.Checked = True
                Me.sb_pan1.Text = "Selezionare il punto da aggiungere"
            Case NumeroFunzione.SpostaPunto
                If gp_numstra <= 0 Then
                    MessageBox.Show("Impossibile spostare punti perchè" & vbCrLf & "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.FunzAnnulla()
                    Exit Sub
                End If
                Me.SpostaPunto.Checked = True
                Me.sb_pan1.Text = "Selezionare il punto da spostare"
            Case NumeroFunzione.EliminaPunto
                If gp_numstra <= 0 Then
                    MessageBox.Show("Impossibile eliminare punti perchè" & vbCrLf & "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.FunzAnnulla()
                    Exit Sub
                End If
                Me.EliminaPunto.Checked = True
                Me.sb_pan1.Text = "Selezionare il punto da eliminare"
            Case NumeroFunzione.EliminaStrati
                If gp_numstra <= 0 Then
                    MessageBox.Show("Impossibile eliminare strati perchè" & vbCrLf & "non è stata definita la stratigrafia.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.FunzAnnulla()
                    Exit Sub
                End If
                Me.EliminaStrati.Checked = True
                Me.sb_pan1.Text = "Selezionare lo strato da eliminare"
            ' Commands from here on need no precondition and only set the status-bar prompt.
            Case NumeroFunzione.DisegnaSegmentoTangente
                Me.sb_pan1.Text = "Inserire le coordinate del primo punto"
            Case NumeroFunzione.DisegnaRaggio
                Me.sb_pan1.Text = "Selezionare centro"
            Case NumeroFunzione.DisegnaCarico
                ' The prompt depends on the selected load's type: 1 asks for a start point, 0 for
                ' the application point; any other value leaves the status text unchanged.
                If gp_tipcar(gp_carsel) = 1 Then
                    Me.sb_pan1.Text = "Selezionare punto iniziale"
                ElseIf gp_tipcar(gp_carsel) = 0 Then
                    Me.sb_pan1.Text = "Selezionare punto di applicazione del carico"
                End If
            Case NumeroFunzione.CancellaCarico
                Me.sb_pan1.Text = "Selezionare il carico da cancellare"
            Case NumeroFunzione.DisegnaFaldaPolilinea
                Me.sb_pan1.Text = "Inserire coordinate del primo punto"
            Case NumeroFunzione.ZoomFinestra
                Me.sb_pan1.Text = "Cliccare primo punto."
            Case NumeroFunzione.MisuraDistanza
                Me.sb_pan1.Text = "Cliccare sul primo punto"
            Case NumeroFunzione.CancellaIntervento
                Me.sb_pan1.Text = "Selezionare l'intervento da cancellare"
            Case NumeroFunzione.CancellaRinterro
                Me.sb_pan1.Text = "Selezionare il rinterro da cancellare"
            Case NumeroFunzione.DisegnaSuperficieGener
                Me.sb_pan1.Text = "Inserire le coordinate del primo punto"
        End Select
    End Sub

End Class
