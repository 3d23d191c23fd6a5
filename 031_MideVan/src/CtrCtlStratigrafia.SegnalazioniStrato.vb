' Handles user edits on the stratigraphy tab by copying values from the groundwater grid c_fal and
' from the per-layer controls into m_str. Layer values go to the entry picked by the selected row
' of c_str. Every handler first returns while m_eventoff is set or m_str is Nothing, so code that
' fills the controls can set m_eventoff to keep its own writes from being read back as edits. Most
' layer properties use three handlers: a _def checkbox that enables its numeric field and stores a
' flag, a Changing handler that rejects out-of-range input, and a Changed handler that stores the
' number. A layer value is stored only when it differs from the one held, and then
' CtrDisegna(False), CtrCreaRelazioneWebCtr and SegnalaDatoCambiato run in that order.
Imports System.Xml.Serialization
Imports MideVan.UMis
Imports IS_MideVanBase

Partial Public Class CtrCtlStratigrafia
    Inherits System.Windows.Forms.UserControl

    ' Tab's Stratigrafia
    ' ************************

    Private Sub c_fal_ISGriTextChanged(sender As Object, e As CtrGriStringhe.ISGriIndexEventArgs) Handles c_fal.ISGriTextChanged
        ' Copies one edited cell of c_fal into m_str.Falda at row e.IRig. The column index e.ICol
        ' picks the field. The m_eventoff guard keeps grid refills from being taken as user edits.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        ' Column map: 0 is z0, 1 is z1, 2 is GwDef, 3 is Gw, 4 is UsaZp, 5 is zp. A column outside
        ' 0 to 5 stores nothing but still reaches the redraw at the end. Example: typing 2.5 in
        ' row 1, column 3 sets Falda(1).Gw to 2.5.
        Select Case e.ICol
            Case 0
                ' The cell is read once to compare and again to store. Retyping the value already
                ' held leaves SegnalaDatoCambiato uncalled, so the data is not marked changed.
                If m_str.Falda(e.IRig).z0 <> c_fal.GriValoreNumero(e.IRig, e.ICol) Then
                    m_str.Falda(e.IRig).z0 = c_fal.GriValoreNumero(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
            Case 1
                ' Same compare-then-store step for the second numeric column. Only the field of
                ' this one row is touched; the other Falda rows keep their values.
                If m_str.Falda(e.IRig).z1 <> c_fal.GriValoreNumero(e.IRig, e.ICol) Then
                    m_str.Falda(e.IRig).z1 = c_fal.GriValoreNumero(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
            Case 2
                ' Columns 2 and 4 hold flags and are read with GriValoreBooleano instead of
                ' GriValoreNumero, so the comparison is between Boolean values.
                If m_str.Falda(e.IRig).GwDef <> c_fal.GriValoreBooleano(e.IRig, e.ICol) Then
                    m_str.Falda(e.IRig).GwDef = c_fal.GriValoreBooleano(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
            Case 3
                ' Column 3 is numeric again. Its neighbour in column 2 is a separate flag, and the
                ' two are stored independently of each other.
                If m_str.Falda(e.IRig).Gw <> c_fal.GriValoreNumero(e.IRig, e.ICol) Then
                    m_str.Falda(e.IRig).Gw = c_fal.GriValoreNumero(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
            Case 4
                ' Second Boolean column. As in column 2, a toggle that ends on the stored value
                ' does not signal a change.
                If m_str.Falda(e.IRig).UsaZp <> c_fal.GriValoreBooleano(e.IRig, e.ICol) Then
                    m_str.Falda(e.IRig).UsaZp = c_fal.GriValoreBooleano(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
            Case 5
                ' Last mapped column. Here the change signal runs before the redraw, unlike the
                ' layer handlers below, which redraw first.
                If m_str.Falda(e.IRig).zp <> c_fal.GriValoreNumero(e.IRig, e.ICol) Then
                    m_str.Falda(e.IRig).zp = c_fal.GriValoreNumero(e.IRig, e.ICol)
                    SegnalaDatoCambiato()
                End If
        End Select
        ' The drawing and the report are rebuilt after every cell edit that passes the guards,
        ' including edits that changed nothing and unmapped columns.
        CtrDisegna(False)
        CtrCreaRelazioneWebCtr()
    End Sub

    ''' <summary>
    ''' Keeps the c_fal_eli button in step with the grid selection. The button is enabled only when
    ''' GriSelRig is 0 or more. While m_eventoff is set or m_str is Nothing, the button keeps its
    ''' current state.
    ''' </summary>
    Private Sub c_fal_ISGriSelectedIndexChanged(sender As Object, e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles c_fal.ISGriSelectedIndexChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        c_fal_eli.Enabled = c_fal.GriSelRig >= 0
    End Sub

    ''' <summary>
    ''' Mirrors the checkbox into ClasseDef for the selected layer and enables the c_stra_tipter
    ''' panel to match it.
    ''' </summary>
    Private Sub c_stra_tipter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_tipter_def.CheckedChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        ' GriSelRig is used as the index into m_str. A negative value exits before the panel is
        ' enabled, so with no selection both the checkbox and the panel stay unsynchronised.
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito la pagina 
        c_stra_tipter.Enabled = c_stra_tipter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).ClasseDef <> c_stra_tipter_def.Checked Then
            ' The panel's Enabled state is set even when ClasseDef already matches; the redraw,
            ' report rebuild and change signal run only on a real change.
            m_str(id).ClasseDef = c_stra_tipter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If

    End Sub

    ''' <summary>
    ''' Stores the layer name and also writes it into column 0 of the layer grid c_str, so the grid
    ''' row shows the new name at once.
    ''' </summary>
    Private Sub c_stra_nom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_nom.TextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub


        ' An unchanged name, as when the same text is retyped, skips both the grid write and the
        ' change signal.
        If m_str(id).Nome <> c_stra_nom.Text Then
            m_str(id).Nome = c_stra_nom.Text
            ' m_eventoff is raised around the grid write. Any handler of this class fired by that
            ' write then returns at its guard instead of processing the cell change a second time.
            ' The flag is cleared right after.
            m_eventoff = True
            c_str.GriValoreStringa(id, 0) = c_stra_nom.Text
            m_eventoff = False
            ' The redraw comes after the flag is cleared, so handlers it may trigger run normally.
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Stores the layer description. Unlike the name, the description is not written back into the
    ''' c_str grid.
    ''' </summary>
    Private Sub c_stra_des_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_des.TextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Comparing before storing keeps keystrokes that leave the text equal from marking the
        ' data changed.
        If m_str(id).Descrizione <> c_stra_des.Text Then
            m_str(id).Descrizione = c_stra_des.Text
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE TIPO TERRENO ******************************************

    Private Sub c_stra_tipter_ISDatoCambiato(sender As Object, e As EventArgs) Handles c_stra_tipter.ISDatoCambiato
        ' Reads the three selections of the terrain-type component c_stra_tipter into the selected
        ' layer.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' coecambiato gathers the outcome of the three comparisons below. Example: if Classe and
        ' ClasseRoccia differ but ClasseTerreno matches, both are stored and the redraw, report
        ' and signal run once, not twice.
        Dim coecambiato As Boolean = False

        ' Classe del terreno
        If m_str(id).Classe <> c_stra_tipter.TerTipo Then
            ' Each property is compared and stored on its own, so a change to one never overwrites
            ' the others.
            m_str(id).Classe = c_stra_tipter.TerTipo
            coecambiato = True
        End If

        ' Classe dei terreni
        If m_str(id).ClasseTerreno <> c_stra_tipter.TerClasseTerreno Then
            ' Second of the three checks. It runs whether or not the first one found a change.
            m_str(id).ClasseTerreno = c_stra_tipter.TerClasseTerreno
            coecambiato = True
        End If

        ' Classe delle roccie
        If m_str(id).ClasseRoccia <> c_stra_tipter.TerClasseRoccia Then
            ' Last check. After it, coecambiato is True if at least one of the three values was
            ' stored.
            m_str(id).ClasseRoccia = c_stra_tipter.TerClasseRoccia
            coecambiato = True
        End If

        ' Se cambiato segnale
        If coecambiato Then
            ' Runs once for the whole component event, and only when coecambiato is set.
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE COESION ******************************************

    Private Sub c_stra_coeter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_coeter_def.CheckedChanged
        ' The checkbox both enables the c_stra_coeter field and sets CoeDef for the selected
        ' layer.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_coeter.Enabled = c_stra_coeter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).CoeDef <> c_stra_coeter_def.Checked Then
            ' The flag is stored before the redraw, so CtrDisegna and CtrCreaRelazioneWebCtr see
            ' the new CoeDef.
            m_str(id).CoeDef = c_stra_coeter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Runs before a new number is taken into c_stra_coeter. Clearing ConsentiModifica marks it as
    ''' not allowed.
    ''' </summary>
    Private Sub c_stra_coeter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_coeter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Only negative values are refused. Zero and positive values pass. Example: -0.5 is
        ' refused and 0 is allowed. With no layer selected, the return above skips this test.
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Copies the accepted value of c_stra_coeter into Coe for the selected layer.
    ''' </summary>
    Private Sub c_stra_coeter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_coeter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' NumValore is read for both the comparison and the store, so the stored value is the one
        ' that was compared.
        If m_str(id).Coe <> c_stra_coeter.NumValore Then
            m_str(id).Coe = c_stra_coeter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE FI ******************************************

    Private Sub c_stra_fiter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_fiter_def.CheckedChanged
        ' Keeps FiDef of the selected layer and the Enabled state of c_stra_fiter in step with the
        ' checkbox.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_fiter.Enabled = c_stra_fiter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).FiDef <> c_stra_fiter_def.Checked Then
            ' The flag write comes first so that the redraw and report use the new state.
            m_str(id).FiDef = c_stra_fiter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Pre-check for c_stra_fiter: a negative value is marked not allowed. Zero and positive values
    ''' pass unchanged.
    ''' </summary>
    Private Sub c_stra_fiter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_fiter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Example: -1 is refused and 30 passes. No upper limit is checked here.
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the accepted c_stra_fiter value into Fi. Equal values return without redraw or
    ''' signal.
    ''' </summary>
    Private Sub c_stra_fiter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_fiter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).Fi <> c_stra_fiter.NumValore Then
            m_str(id).Fi = c_stra_fiter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE SU ******************************************

    Private Sub c_stra_suter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_suter_def.CheckedChanged
        ' Mirrors the c_stra_suter_def checkbox into SuDef and enables or disables c_stra_suter to
        ' match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_suter.Enabled = c_stra_suter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).SuDef <> c_stra_suter_def.Checked Then
            ' Skipped when SuDef already equals the checkbox, for example when the box is set by
            ' code to the stored value.
            m_str(id).SuDef = c_stra_suter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_suter. The lower bound is inclusive at 0, and there is no
    ''' upper bound.
    ''' </summary>
    Private Sub c_stra_suter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_suter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' This test is reached only when a layer is selected and m_str is present.
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_suter value into Su for the selected layer, then redraws, rebuilds the
    ''' report and signals the change.
    ''' </summary>
    Private Sub c_stra_suter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_suter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).Su <> c_stra_suter.NumValore Then
            m_str(id).Su = c_stra_suter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE Qu ******************************************

    Private Sub c_stra_quter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_quter_def.CheckedChanged
        ' Mirrors c_stra_quter_def into QuDef and sets whether c_stra_quter can be edited.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_quter.Enabled = c_stra_quter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).QuDef <> c_stra_quter_def.Checked Then
            ' The stored flag is written before the redraw, as in the other _def handlers.
            m_str(id).QuDef = c_stra_quter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_quter. Zero is allowed.
    ''' </summary>
    Private Sub c_stra_quter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_quter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_quter value into Qu only when it differs from the value held.
    ''' </summary>
    Private Sub c_stra_quter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_quter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).Qu <> c_stra_quter.NumValore Then
            m_str(id).Qu = c_stra_quter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE RQD ******************************************

    Private Sub c_stra_rqdter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_rqdter_def.CheckedChanged
        ' Mirrors c_stra_rqdter_def into RQDDef and enables c_stra_rqdter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_rqdter.Enabled = c_stra_rqdter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).RQDDef <> c_stra_rqdter_def.Checked Then
            m_str(id).RQDDef = c_stra_rqdter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other numeric fields, c_stra_rqdter has both a lower and an upper bound.
    ''' </summary>
    Private Sub c_stra_rqdter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_rqdter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' The two tests together admit only values from 0 to 1 inclusive. Example: 0.75 and 1
        ' pass, while -0.1 and 1.2 are refused.
        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
        If e.ValoreNuovo > 1 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the accepted c_stra_rqdter value into RQD for the selected layer.
    ''' </summary>
    Private Sub c_stra_rqdter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_rqdter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Because the Changing handler refuses values outside 0 to 1, RQD set through this field
        ' stays in that range.
        If m_str(id).RQD <> c_stra_rqdter.NumValore Then
            m_str(id).RQD = c_stra_rqdter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE MODE1 ******************************************

    Private Sub c_stra_mode1ter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_mode1ter_def.CheckedChanged
        ' Mirrors c_stra_mode1ter_def into ModE1Def and enables c_stra_mode1ter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_mode1ter.Enabled = c_stra_mode1ter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).ModE1Def <> c_stra_mode1ter_def.Checked Then
            m_str(id).ModE1Def = c_stra_mode1ter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_mode1ter. Zero and positive values pass.
    ''' </summary>
    Private Sub c_stra_mode1ter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_mode1ter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_mode1ter value into ModE1. An unchanged value causes no redraw.
    ''' </summary>
    Private Sub c_stra_mode1ter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_mode1ter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).ModE1 <> c_stra_mode1ter.NumValore Then
            m_str(id).ModE1 = c_stra_mode1ter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE MOdg1 ******************************************

    Private Sub c_stra_modg1ter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_modg1ter_def.CheckedChanged
        ' Mirrors c_stra_modg1ter_def into ModG1Def and enables c_stra_modg1ter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_modg1ter.Enabled = c_stra_modg1ter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).ModG1Def <> c_stra_modg1ter_def.Checked Then
            m_str(id).ModG1Def = c_stra_modg1ter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Same non-negative rule as the other modulus fields: below 0 is refused, 0 and above pass.
    ''' </summary>
    Private Sub c_stra_modg1ter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_modg1ter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_modg1ter value into ModG1 for the selected layer.
    ''' </summary>
    Private Sub c_stra_modg1ter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_modg1ter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).ModG1 <> c_stra_modg1ter.NumValore Then
            m_str(id).ModG1 = c_stra_modg1ter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE Conu1 ******************************************

    Private Sub c_stra_conu1ter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_conu1ter_def.CheckedChanged
        ' Mirrors c_stra_conu1ter_def into CoefNu1Def and enables c_stra_conu1ter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_conu1ter.Enabled = c_stra_conu1ter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).CoefNu1Def <> c_stra_conu1ter_def.Checked Then
            m_str(id).CoefNu1Def = c_stra_conu1ter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_conu1ter. No upper bound is checked.
    ''' </summary>
    Private Sub c_stra_conu1ter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_conu1ter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_conu1ter value into CoefNu1 when it differs from the value held.
    ''' </summary>
    Private Sub c_stra_conu1ter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_conu1ter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).CoefNu1 <> c_stra_conu1ter.NumValore Then
            m_str(id).CoefNu1 = c_stra_conu1ter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE ModEu ******************************************

    Private Sub c_stra_modeuter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_modeuter_def.CheckedChanged
        ' Mirrors c_stra_modeuter_def into ModEuDef and enables c_stra_modeuter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_modeuter.Enabled = c_stra_modeuter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).ModEuDef <> c_stra_modeuter_def.Checked Then
            m_str(id).ModEuDef = c_stra_modeuter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_modeuter. Zero passes.
    ''' </summary>
    Private Sub c_stra_modeuter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_modeuter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_modeuter value into ModEu, then redraws, rebuilds the report and signals
    ''' the change.
    ''' </summary>
    Private Sub c_stra_modeuter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_modeuter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).ModEu <> c_stra_modeuter.NumValore Then
            m_str(id).ModEu = c_stra_modeuter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE ModGu ******************************************

    Private Sub c_stra_modguter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_modguter_def.CheckedChanged
        ' Mirrors c_stra_modguter_def into ModGuDef and enables c_stra_modguter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_modguter.Enabled = c_stra_modguter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).ModGuDef <> c_stra_modguter_def.Checked Then
            m_str(id).ModGuDef = c_stra_modguter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_modguter. Zero and positive values pass.
    ''' </summary>
    Private Sub c_stra_modguter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_modguter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_modguter value into ModGu for the selected layer.
    ''' </summary>
    Private Sub c_stra_modguter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_modguter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).ModGu <> c_stra_modguter.NumValore Then
            m_str(id).ModGu = c_stra_modguter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE GD ******************************************

    Private Sub c_stra_gdter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_gdter_def.CheckedChanged
        ' Mirrors c_stra_gdter_def into GdDef and enables c_stra_gdter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_gdter.Enabled = c_stra_gdter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).GdDef <> c_stra_gdter_def.Checked Then
            m_str(id).GdDef = c_stra_gdter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_gdter. Zero passes.
    ''' </summary>
    Private Sub c_stra_gdter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_gdter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_gdter value into Gd only when it differs from the value held.
    ''' </summary>
    Private Sub c_stra_gdter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_gdter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).Gd <> c_stra_gdter.NumValore Then
            m_str(id).Gd = c_stra_gdter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE Gt ******************************************

    Private Sub c_stra_gtter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_gtter_def.CheckedChanged
        ' Mirrors c_stra_gtter_def into GtDef and enables c_stra_gtter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_gtter.Enabled = c_stra_gtter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).GtDef <> c_stra_gtter_def.Checked Then
            m_str(id).GtDef = c_stra_gtter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_gtter. No upper bound is checked.
    ''' </summary>
    Private Sub c_stra_gtter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_gtter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_gtter value into Gt for the selected layer.
    ''' </summary>
    Private Sub c_stra_gtter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_gtter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).Gt <> c_stra_gtter.NumValore Then
            m_str(id).Gt = c_stra_gtter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE Ocr ******************************************

    Private Sub c_stra_ocrter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_ocrter_def.CheckedChanged
        ' Mirrors c_stra_ocrter_def into OCRDef and enables c_stra_ocrter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_ocrter.Enabled = c_stra_ocrter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).OCRDef <> c_stra_ocrter_def.Checked Then
            m_str(id).OCRDef = c_stra_ocrter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Pre-check for c_stra_ocrter. Unlike the other Changing handlers, a negative value here also
    ''' triggers a redraw and a report rebuild before the value is marked not allowed.
    ''' </summary>
    Private Sub c_stra_ocrter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_ocrter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Zero and positive values leave the handler without any further call. Example: 1.5 passes
        ' with no redraw, while -2 causes a redraw and is refused.
        If e.ValoreNuovo < 0 Then
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            e.ConsentiModifica = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the c_stra_ocrter value into OCR, then redraws, rebuilds the report and signals the
    ''' change.
    ''' </summary>
    Private Sub c_stra_ocrter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_ocrter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).OCR <> c_stra_ocrter.NumValore Then
            m_str(id).OCR = c_stra_ocrter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE Kid ******************************************

    Private Sub c_stra_kidter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_kidter_def.CheckedChanged
        ' Mirrors c_stra_kidter_def into KidDef and enables c_stra_kidter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_kidter.Enabled = c_stra_kidter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).KidDef <> c_stra_kidter_def.Checked Then
            m_str(id).KidDef = c_stra_kidter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Refuses negative values for c_stra_kidter. Zero passes.
    ''' </summary>
    Private Sub c_stra_kidter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_kidter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the c_stra_kidter value into Kid only when it differs from the value held.
    ''' </summary>
    Private Sub c_stra_kidter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_kidter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If m_str(id).Kid <> c_stra_kidter.NumValore Then
            m_str(id).Kid = c_stra_kidter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE V ******************************************

    Private Sub c_stra_vester_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_vester_def.CheckedChanged
        ' Mirrors c_stra_vester_def into VsDef and enables c_stra_vester to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_vester.Enabled = c_stra_vester_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).VsDef <> c_stra_vester_def.Checked Then
            m_str(id).VsDef = c_stra_vester_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' The sign test is made on the field value as typed, before any unit conversion. A negative
    ''' entry is refused and zero passes.
    ''' </summary>
    Private Sub c_stra_vester_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_vester.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        If e.ValoreNuovo < 0 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the velocity of the selected layer in mm/s, converted from the field's value through
    ''' UMis.ConvertiVelocita.
    ''' </summary>
    Private Sub c_stra_vester_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_vester.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' The comparison is made after converting the field's value (program unit, index 0) to
        ' mm/s, the unit that is stored. For example, typing 250 m/s is compared with and stored as
        ' 250000 mm/s. Comparing the raw field value with Vs would almost always report a change.
        If m_str(id).Vs <> UMis.ConvertiVelocita(c_stra_vester.NumValore, 0, UMis.UnitaVelocita.mm_s) Then
            ' The store uses the same conversion call with the same arguments as the comparison
            ' above, so the stored Vs equals the value that was compared.
            m_str(id).Vs = UMis.ConvertiVelocita(c_stra_vester.NumValore, 0, UMis.UnitaVelocita.mm_s)
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ' *** COMPONENTE Dr ******************************************

    Private Sub c_stra_drter_def_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_drter_def.CheckedChanged
        ' Mirrors c_stra_drter_def into DrDef and enables c_stra_drter to match.
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Abilito il numerico
        c_stra_drter.Enabled = c_stra_drter_def.Checked

        ' Controllo Cambio e segnalo
        If m_str(id).DrDef <> c_stra_drter_def.Checked Then
            m_str(id).DrDef = c_stra_drter_def.Checked
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

    ''' <summary>
    ''' Pre-check for c_stra_drter with a range of 0 to 100 inclusive.
    ''' </summary>
    Private Sub c_stra_drter_ISNumTextChanging(ByVal sender As Object, ByVal e As CtrNumero.ISNumTextChangingEventArgs) Handles c_stra_drter.ISNumTextChanging
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Example: 0 and 100 pass, while -1 and 100.5 are refused. With no layer selected, this
        ' test is skipped.
        If e.ValoreNuovo < 0 OrElse e.ValoreNuovo > 100 Then e.ConsentiModifica = False
    End Sub

    ''' <summary>
    ''' Stores the accepted c_stra_drter value into Dr for the selected layer.
    ''' </summary>
    Private Sub c_stra_drter_ISNumTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_stra_drter.ISNumTextChanged
        If m_eventoff Then Exit Sub
        If m_str Is Nothing Then Exit Sub
        Dim id As Integer = c_str.GriSelRig
        If id < 0 Then Exit Sub

        ' Values set through this field stay from 0 to 100, because the Changing handler above
        ' refuses anything outside that range.
        If m_str(id).Dr <> c_stra_drter.NumValore Then
            m_str(id).Dr = c_stra_drter.NumValore
            CtrDisegna(False)
            CtrCreaRelazioneWebCtr()
            SegnalaDatoCambiato()
        End If
    End Sub

End Class
