' Collects parameters for the main Cuneo3D form and redraws it whenever one changes. Each numeric
' handler checks the proposed value and, if accepted, stores it in a shared stc_ field. It then
' calls m_cuneo.RidisegnaTutto(True, False) followed by DisegnaForze_of(True), so both redraws
' read the new value. Because every handler and apply button goes through m_cuneo, FormPrincipale
' must be assigned before the user can edit anything. Other buttons resize the window to show or
' hide the p_ok panel, or make it half transparent.
Partial Public Class Cuneo3D_fin
    Inherits System.Windows.Forms.Form

    Public Sub New()

        m_eventoff = True
        ' Chiamata richiesta dalla finestra progettazione.
        InitializeComponent()
        ' Runs after InitializeComponent so the controls it rescales already exist.
        Call MideVan.WGui.ScalaFontDpi(Me, 96)
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub
    ''' <summary>
    ''' Holds the form that every redraw call targets; if it is left unset, the first accepted edit
    ''' or apply click fails on m_cuneo.
    ''' </summary>
    Public Property FormPrincipale() As Cuneo3D
        Get
            Return m_cuneo
        End Get
        Set(ByVal value As Cuneo3D)
            m_cuneo = value
        End Set
    End Property
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Half opacity lets the user see the drawing behind this window while editing.
        If CheckBox1.Checked Then
            Me.Opacity = 0.5
        Else
            Me.Opacity = 1.0
        End If
    End Sub


    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Expanding to 414 pixels gives room for p_ok, and Button6 shrinks back to 80 pixels and
        ' hides it.
        Me.Height = 414
        p_ok.Visible = True
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Me.Height = 80
        p_ok.Visible = False
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Applies the current values without closing; Button3 does the same and then closes.
        Call m_cuneo.RidisegnaTutto(True, False)
        Call DisegnaForze_of(True)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call m_cuneo.RidisegnaTutto(True, False)
        Call DisegnaForze_of(True)
        Me.Close()
    End Sub

    Private Sub c_phi_j1_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_phi_j1.ISNumTextChanging
        ' Zero is accepted here and for the other three joint values; a negative entry such as -5
        ' sets ConsentiModifica to False, so the old value stays and nothing is redrawn.
        If e.ValoreNuovo >= 0 Then
            ' The field is written before the redraw calls, because they read it.
            stc_j1_phi = e.ValoreNuovo
            e.ConsentiModifica = True
            Call m_cuneo.RidisegnaTutto(True, False)
            Call DisegnaForze_of(True)

        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_phi_j2_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_phi_j2.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            stc_j2_phi = e.ValoreNuovo
            e.ConsentiModifica = True
            Call m_cuneo.RidisegnaTutto(True, False)
            Call DisegnaForze_of(True)

        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_coe_j1_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coe_j1.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            stc_j1_coe = e.ValoreNuovo
            e.ConsentiModifica = True
            Call m_cuneo.RidisegnaTutto(True, False)
            Call DisegnaForze_of(True)

        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_coe_j2_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_coe_j2.ISNumTextChanging
        If e.ValoreNuovo >= 0 Then
            stc_j2_coe = e.ValoreNuovo
            e.ConsentiModifica = True
            Call m_cuneo.RidisegnaTutto(True, False)
            Call DisegnaForze_of(True)

        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_gr_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_gr.ISNumTextChanging
        ' Unlike the joint values, zero is rejected here and in c_gw, so only strictly positive
        ' values reach stc_gr and stc_gw.
        If e.ValoreNuovo > 0 Then
            stc_gr = e.ValoreNuovo
            e.ConsentiModifica = True
            Call m_cuneo.RidisegnaTutto(True, False)
            Call DisegnaForze_of(True)

        Else
            e.ConsentiModifica = False
        End If
    End Sub

    Private Sub c_gw_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_gw.ISNumTextChanging
        If e.ValoreNuovo > 0 Then
            stc_gw = e.ValoreNuovo
            e.ConsentiModifica = True
            Call m_cuneo.RidisegnaTutto(True, False)
            Call DisegnaForze_of(True)

        Else
            e.ConsentiModifica = False
        End If
    End Sub


End Class
