' Event handlers of a partial user control that keep a layer model (m_str) in step with its
' editing widgets. Each field handler follows the same steps. It leaves if m_eventoff is set,
' m_str is missing or no grid row is selected. It writes the widget value into the selected layer
' only when the value differs, then redraws, rebuilds the web report and signals a change. The
' list buttons change m_str first. With m_eventoff raised, they refresh the grids, reselect a row
' and recompute which buttons are enabled, then lower the flag and redraw. The embedded browser is
' locked against further navigation after each load.
Imports System.Windows.Forms
Imports IS_Omnia

Partial Public Class CtrCtlStratigrafia
    Inherits System.Windows.Forms.UserControl

#Region " Variabili private "

#End Region

#Region " Controlli "

#End Region

#Region " Metodi privati controlli acqua "

    ''' <summary>
    ''' Toggles the D50 flag of the selected layer. The numeric field is enabled only while the box
    ''' is checked. The m_eventoff guard matters because the list handlers raise that flag while
    ''' they refresh widgets, so those programmatic changes are not written back into the layer.
    ''' </summary>
    Private Sub c_stra_d50ter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_d50ter_def.CheckedChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        ' This runs before the comparison, so the field's enabled state follows the checkbox even
        ' when the layer already holds the same flag.
        c_stra_d50ter.Enabled = c_stra_d50ter_def.Checked

        ' Comparing first means that setting the same value again does not trigger a redraw, a
        ' report rebuild or a change signal.
        If m_str(riga).D50Def <> c_stra_d50ter_def.Checked Then
            m_str(riga).D50Def = c_stra_d50ter_def.Checked
            ' The order is redraw, then rebuild the report, then notify listeners last.
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub

    ''' <summary>
    ''' Validation runs before the edit is accepted. A proposed value below zero is refused by
    ''' setting ConsentiModifica to False, while zero is allowed. For example, -0.5 is rejected and
    ''' 0 is kept.
    ''' </summary>
    Private Sub c_stra_d50ter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_d50ter.ISNumTextChanging

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False

    End Sub

    ''' <summary>
    ''' Commits the accepted number into D50 of the selected layer.
    ''' </summary>
    Private Sub c_stra_d50ter_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_stra_d50ter.ISNumTextChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If m_str(riga).D50 <> c_stra_d50ter.NumValore Then
            m_str(riga).D50 = c_stra_d50ter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If


    End Sub

    ''' <summary>
    ''' Same pattern as the D50 flag, applied to Wl. The box enables or disables c_stra_wlter.
    ''' </summary>
    Private Sub c_stra_wlter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_wlter_def.CheckedChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        c_stra_wlter.Enabled = c_stra_wlter_def.Checked

        If m_str(riga).WlDef <> c_stra_wlter_def.Checked Then
            m_str(riga).WlDef = c_stra_wlter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub

    ''' <summary>
    ''' Refuses negative Wl entries; zero and positive values pass.
    ''' </summary>
    Private Sub c_stra_wlter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_wlter.ISNumTextChanging

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False

    End Sub

    ''' <summary>
    ''' Writes NumValore into Wl of the selected layer only when it differs.
    ''' </summary>
    Private Sub c_stra_wlter_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_stra_wlter.ISNumTextChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If m_str(riga).Wl <> c_stra_wlter.NumValore Then
            m_str(riga).Wl = c_stra_wlter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If


    End Sub

    ''' <summary>
    ''' Same pattern for Wp: the box decides whether c_stra_wpter can be edited.
    ''' </summary>
    Private Sub c_stra_wpter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_wpter_def.CheckedChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        c_stra_wpter.Enabled = c_stra_wpter_def.Checked

        If m_str(riga).WpDef <> c_stra_wpter_def.Checked Then
            m_str(riga).WpDef = c_stra_wpter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub

    ''' <summary>
    ''' Refuses negative Wp entries before they are committed.
    ''' </summary>
    Private Sub c_stra_wpter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_wpter.ISNumTextChanging

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False

    End Sub

    ''' <summary>
    ''' Commits the Wp value of the selected layer when it changed.
    ''' </summary>
    Private Sub c_stra_wpter_ISNumTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_stra_wpter.ISNumTextChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If m_str(riga).Wp <> c_stra_wpter.NumValore Then
            m_str(riga).Wp = c_stra_wpter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub


#End Region

#Region " Metodi privati controlli stratigrafia "

    ''' <summary>
    ''' The flag governs both radio buttons together; unchecking it disables both the yes and no
    ''' choices.
    ''' </summary>
    Private Sub c_stra_liqter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_liqter_def.CheckedChanged
        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        c_stra_liqter_si.Enabled = c_stra_liqter_def.Checked
        c_stra_liqter_no.Enabled = c_stra_liqter_def.Checked

        If m_str(riga).LiquefDef <> c_stra_liqter_def.Checked Then
            m_str(riga).LiquefDef = c_stra_liqter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub

    ''' <summary>
    ''' Only the button that becomes checked acts; the unchecked side returns at once. Switching
    ''' from no to yes therefore updates Liquef once, not twice.
    ''' </summary>
    Private Sub c_stra_liqter_si_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_liqter_si.CheckedChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        If c_stra_liqter_si.Checked = False Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If m_str(riga).Liquef = False Then
            m_str(riga).Liquef = True
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub

    ''' <summary>
    ''' This is the mirror of the yes handler: it sets Liquef to False only when it was True.
    ''' </summary>
    Private Sub c_stra_liqter_no_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_liqter_no.CheckedChanged

        If m_eventoff = True Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        If c_stra_liqter_no.Checked = False Then Exit Sub

        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub

        If m_str(riga).Liquef = True Then
            m_str(riga).Liquef = False
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub


    ''' <summary>
    ''' Appends a layer and selects the last row, at index StrNumero - 1. For example, with 3 layers
    ''' StrNumero becomes 4 and row 3 is activated. Down is disabled because the last row is
    ''' selected, and up is enabled only if that row index is above 0.
    ''' </summary>
    Private Sub c_str_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_agg.Click

        If m_str Is Nothing Then Exit Sub

        m_str.StrAggiungi()
        ' The flag is raised before the grid refresh and reselection, so the handlers fired by
        ' those widget updates return early; it is lowered before CtrDisegna.
        m_eventoff = True
        CtrAggiorna()
        c_str.GriAttivaRiga(m_str.StrNumero - 1)
        c_str_eli.Enabled = True
        c_str_ins.Enabled = True
        c_str_su.Enabled = c_str.GriSelRig > 0
        c_str_giu.Enabled = False
        c_str_svu.Enabled = True
        ' Called after the selection is set, so it works on the final selected row.
        CtrAggiornaStrato()
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

    ''' <summary>
    ''' Removes the selected layer and tries to keep the same index selected. If that index is now
    ''' past the end, the last row is selected instead. For example, with 4 rows, deleting row 3
    ''' leaves 3 rows; 3 &gt; 2, so row 2 is selected. If no rows remain, no row is activated.
    ''' </summary>
    Private Sub c_str_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_eli.Click

        If m_str Is Nothing Then Exit Sub
        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub
        m_str.StrElimina(riga)
        m_eventoff = True
        CtrAggiorna()
        If riga <= c_str.GriNumRig - 1 Then
            c_str.GriAttivaRiga(riga)
        ElseIf c_str.GriNumRig > 0 Then
            c_str.GriAttivaRiga(c_str.GriNumRig - 1)
        End If
        c_str_eli.Enabled = c_str.GriSelRig >= 0
        c_str_ins.Enabled = c_str.GriSelRig >= 0
        c_str_su.Enabled = c_str.GriSelRig > 0
        ' Down is allowed only when a row is selected and it is not the last. For example, with 5
        ' rows and row 4 selected, 4 < 4 fails, so down is disabled.
        c_str_giu.Enabled = c_str.GriSelRig >= 0 AndAlso c_str.GriSelRig < c_str.GriNumRig - 1
        c_str_svu.Enabled = c_str.GriNumRig > 0
        CtrAggiornaStrato()
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

    ''' <summary>
    ''' Inserts a Clone of the selected layer at index riga, so the copy does not share the original
    ''' object. Row riga is then reactivated.
    ''' </summary>
    Private Sub c_str_ins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_ins.Click

        If m_str Is Nothing Then Exit Sub
        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub
        m_str.StrInserisci(riga, m_str(riga).Clone)
        m_eventoff = True
        CtrAggiorna()
        c_str.GriAttivaRiga(riga)
        c_str_eli.Enabled = c_str.GriSelRig >= 0
        c_str_ins.Enabled = c_str.GriSelRig >= 0
        c_str_su.Enabled = c_str.GriSelRig > 0
        c_str_giu.Enabled = c_str.GriSelRig >= 0 AndAlso c_str.GriSelRig < c_str.GriNumRig - 1
        c_str_svu.Enabled = c_str.GriNumRig > 0
        CtrAggiornaStrato()
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

    ''' <summary>
    ''' The guard riga &lt;= 0 stops row 0 from moving up, and the selection follows the moved layer
    ''' to riga - 1.
    ''' </summary>
    Private Sub c_str_su_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_su.Click

        If m_str Is Nothing Then Exit Sub
        Dim riga As Integer = c_str.GriSelRig
        If riga <= 0 Then Exit Sub
        m_str.StrSpostaSu(riga)
        m_eventoff = True
        CtrAggiorna()
        c_str.GriAttivaRiga(riga - 1)
        c_str_eli.Enabled = c_str.GriSelRig >= 0
        c_str_ins.Enabled = c_str.GriSelRig >= 0
        c_str_su.Enabled = c_str.GriSelRig > 0
        c_str_giu.Enabled = c_str.GriSelRig >= 0 AndAlso c_str.GriSelRig < c_str.GriNumRig - 1
        c_str_svu.Enabled = c_str.GriNumRig > 0
        CtrAggiornaStrato()
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

    Private Sub c_str_giu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_giu.Click

        If m_str Is Nothing Then Exit Sub
        Dim riga As Integer = c_str.GriSelRig
        If riga < 0 Then Exit Sub
        ' The upper bound comes from m_str.StrNumero, so the last layer cannot move down. The
        ' selection then follows the layer to riga + 1.
        If riga >= m_str.StrNumero - 1 Then Exit Sub
        m_str.StrSpostaGiu(riga)
        m_eventoff = True
        CtrAggiorna()
        c_str.GriAttivaRiga(riga + 1)
        c_str_eli.Enabled = c_str.GriSelRig >= 0
        c_str_ins.Enabled = c_str.GriSelRig >= 0
        c_str_su.Enabled = c_str.GriSelRig > 0
        c_str_giu.Enabled = c_str.GriSelRig >= 0 AndAlso c_str.GriSelRig < c_str.GriNumRig - 1
        c_str_svu.Enabled = c_str.GriNumRig > 0
        CtrAggiornaStrato()
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

    ''' <summary>
    ''' Clears every layer. With no rows left, all five list buttons are disabled outright instead
    ''' of being computed from the selection.
    ''' </summary>
    Private Sub c_str_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_str_svu.Click

        If m_str Is Nothing Then Exit Sub
        m_str.StrSvuota()
        m_eventoff = True
        CtrAggiorna()
        c_str_eli.Enabled = False
        c_str_ins.Enabled = False
        c_str_su.Enabled = False
        c_str_giu.Enabled = False
        c_str_svu.Enabled = False
        CtrAggiornaStrato()
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub


    ''' <summary>
    ''' A second list in m_str, shown in c_fal, with its own add, delete and empty buttons. It has
    ''' no insert or move buttons and does not call CtrAggiornaStrato. The new row is selected at
    ''' FalNumero - 1.
    ''' </summary>
    Private Sub c_fal_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_fal_agg.Click

        If m_str Is Nothing Then Exit Sub

        m_str.FalAggiungi()
        m_eventoff = True
        CtrAggiorna()
        c_fal.GriAttivaRiga(m_str.FalNumero - 1)
        c_fal_eli.Enabled = True
        c_fal_svu.Enabled = True
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

    ''' <summary>
    ''' Uses the same reselection rule as layer deletion: keep the index if it still exists,
    ''' otherwise take the last row.
    ''' </summary>
    Private Sub c_fal_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_fal_eli.Click

        If m_str Is Nothing Then Exit Sub
        Dim riga As Integer = c_fal.GriSelRig
        If riga < 0 Then Exit Sub
        m_str.FalElimina(riga)
        m_eventoff = True
        CtrAggiorna()
        If riga <= c_fal.GriNumRig - 1 Then
            c_fal.GriAttivaRiga(riga)
        ElseIf c_fal.GriNumRig > 0 Then
            c_fal.GriAttivaRiga(c_fal.GriNumRig - 1)
        End If
        c_fal_eli.Enabled = c_fal.GriSelRig >= 0
        c_fal_svu.Enabled = c_fal.GriNumRig > 0
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

    ''' <summary>
    ''' Empties the c_fal list and disables its delete and empty buttons.
    ''' </summary>
    Private Sub c_fal_svu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_fal_svu.Click

        If m_str Is Nothing Then Exit Sub
        m_str.FalSvuota()
        m_eventoff = True
        CtrAggiorna()
        c_fal_eli.Enabled = False
        c_fal_svu.Enabled = False
        m_eventoff = False
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()

    End Sub

#End Region

#Region " WebBrowser "

    ''' <summary>
    ''' Runs after every load. It turns off navigation and drag-and-drop, so clicks or dropped files
    ''' cannot replace the report page shown in the control.
    ''' </summary>
    Private Sub c_web_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles c_web.DocumentCompleted

        c_web.AllowNavigation = False
        c_web.AllowWebBrowserDrop = False

    End Sub

#End Region

    ''' <summary>
    ''' The signature matches the standard System.EventHandler shape of sender and EventArgs.
    ''' </summary>
    Public Delegate Sub ISDatoCambiatoEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' The values 0 and 1 are explicit, so the stored or serialized integer form stays fixed if
    ''' members are reordered.
    ''' </summary>
    <Serializable()>
    Public Enum Modalita As Integer
        Selezione = 0
        Modifica = 1
    End Enum

End Class
