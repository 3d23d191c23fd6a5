' Dialog showing the properties of one layer, read from the gs_ arrays at index gs_indstr_clic. On
' load it fills the layer combo, shows the chosen layer and asks the main form to highlight it.
' Picking another layer updates the fields, the shared index and the highlight. m_pri must be set
' through FormPrincipale before the form loads or closes, because both paths call into it.
Imports MideVan

Public Class Propr_strato
    Private m_pri As Principale
    Private m_eventoff As Boolean = False

    Public Property FormPrincipale() As Principale
        Get
            Return m_pri
        End Get
        Set(ByVal value As Principale)
            m_pri = value
        End Set
    End Property

    Private Sub Propr_strato_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        m_pri.CadEvidenzia(True)
    End Sub
    Private Sub Propr_strato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Raised so that setting SelectedIndex below does not run the selection handler while the
        ' combo is being filled.
        m_eventoff = True


        cb_nstrato.BeginUpdate()
        cb_nstrato.Items.Clear()
        Dim r As Integer
        For r = 0 To (gs_nrostr - 1)
            ' Labels are 1-based, e.g. index 0 shows "1", so the combo index equals the array
            ' index.
            cb_nstrato.Items.Add(String.Format("{0}", r + 1))
        Next
        ' gs_indstr_clic must lie between 0 and gs_nrostr - 1; with no layers the list is empty,
        ' and any index other than -1 throws.
        cb_nstrato.SelectedIndex = gs_indstr_clic
        cb_nstrato.EndUpdate()

        AggiornaPrincipale()

        DescrStrato(gs_indstr_clic)
        m_eventoff = False


    End Sub
    ''' <summary>
    ''' istr indexes gs_litolo, gs_punret, gs_quosup and gs_gamma in parallel, so all four must hold
    ''' at least istr + 1 entries.
    ''' </summary>
    Public Sub DescrStrato(ByVal istr As Integer)
        txt_descr.Text = gs_litolo(istr)

        pb_retino.BackgroundImage = RetinoImmagine(gs_punret(istr))
        num_zsuperiore.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
        ' The stored depth is in m and is given in cm, e.g. -2.5 m gives -250. The unit index is
        ' set before the value and reset to 1 afterwards.
        num_zsuperiore.NumValore = UMis.ConvertiLunghezza(gs_quosup(istr), UMis.UnitaLunghezza.m, UMis.UnitaLunghezza.cm)
        num_zsuperiore.NumIndiceUnita = 1

        num_pesovolume.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.PesoDiVol)
        ' The stored value is converted from kNmq to daN_cmc.
        num_pesovolume.NumValore = UMis.ConvertiPesoDiVolume(gs_gamma(istr), UMis.UnitaPesoDiVolume.kNmq, UMis.UnitaPesoDiVolume.daN_cmc)
        num_pesovolume.NumIndiceUnita = 1

        ' Puts the caret at the start with no text selected, so the description does not appear
        ' highlighted.
        txt_descr.Select(0, 0)

    End Sub

    Public Sub New()
        InitializeComponent()

        WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub cb_nstrato_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_nstrato.SelectedIndexChanged
        If m_eventoff = True Then Exit Sub
        DescrStrato(cb_nstrato.SelectedIndex)
        ' The shared index is stored before AggiornaPrincipale, so the highlight call runs after
        ' the new selection is recorded.
        gs_indstr_clic = cb_nstrato.SelectedIndex
        AggiornaPrincipale()
    End Sub

    Public Sub AggiornaPrincipale()
        m_pri.CadEvidenzia(False)
    End Sub

End Class
