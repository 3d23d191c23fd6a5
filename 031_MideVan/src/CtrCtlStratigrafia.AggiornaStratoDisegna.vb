' Keeps this user control's layer editor in step with the layer collection m_str and the grid
' selection c_str, and refreshes the drawing and report tabs. CtrAggiornaStrato reads the selected
' grid row. It then enables the property checkbox/field pairs and loads that layer's values, or
' disables everything when no layer is selected. CtrDisegna and CtrCreaRelazioneWebCtr each do
' work only while their own tab is selected, so callers can call them on any change and the hidden
' tab is skipped. DisegnaStratigrafia derives a scale from the control's shape and the total soil
' height, and passes it to an overload along with a row index. SegnalaDatoCambiato notifies
' ISDatoCambiato subscribers.
Partial Public Class CtrCtlStratigrafia
    Inherits System.Windows.Forms.UserControl

    Private Sub CtrAggiornaStrato()
        ' GriSelRig is a zero-based grid row index; a negative value is treated as no selection,
        ' as is a missing layer collection.
        Dim i As Integer = c_str.GriSelRig

        If m_str Is Nothing OrElse i < 0 Then
            ' With no layer to show, every input is disabled, including the _def checkboxes, so
            ' nothing can be edited; the fields keep whatever text and values they last held.
            c_tab0.Text = "Nessuno strato selezionato"

            c_stra_nom.Enabled = False
            c_stra_des.Enabled = False

            c_stra_tipter_def.Enabled = False
            c_stra_tipter.Enabled = False

            c_stra_coeter_def.Enabled = False
            c_stra_coeter.Enabled = False

            c_stra_fiter_def.Enabled = False
            c_stra_fiter.Enabled = False

            c_stra_suter_def.Enabled = False
            c_stra_suter.Enabled = False

            c_stra_quter_def.Enabled = False
            c_stra_quter.Enabled = False

            c_stra_rqdter_def.Enabled = False
            c_stra_rqdter.Enabled = False

            c_stra_mode1ter_def.Enabled = False
            c_stra_mode1ter.Enabled = False

            c_stra_modg1ter_def.Enabled = False
            c_stra_modg1ter.Enabled = False

            c_stra_conu1ter_def.Enabled = False
            c_stra_conu1ter.Enabled = False

            c_stra_modeuter_def.Enabled = False
            c_stra_modeuter.Enabled = False

            c_stra_modguter_def.Enabled = False
            c_stra_modguter.Enabled = False

            c_stra_gdter_def.Enabled = False
            c_stra_gdter.Enabled = False

            c_stra_gtter_def.Enabled = False
            c_stra_gtter.Enabled = False

            c_stra_ocrter_def.Enabled = False
            c_stra_ocrter.Enabled = False

            c_stra_kidter_def.Enabled = False
            c_stra_kidter.Enabled = False

            c_stra_vester_def.Enabled = False
            c_stra_vester.Enabled = False

            c_stra_drter_def.Enabled = False
            c_stra_drter.Enabled = False

            c_stra_d50ter_def.Enabled = False
            c_stra_d50ter.Enabled = False

            c_stra_wlter_def.Enabled = False
            c_stra_wlter.Enabled = False

            c_stra_wpter_def.Enabled = False
            c_stra_wpter.Enabled = False

            c_stra_liqter_def.Enabled = False
            c_stra_liqter_si.Enabled = False
            c_stra_liqter_no.Enabled = False
        Else
            ' The caption numbers layers from one: grid row 2 shows as "Caratteristiche strato 3".
            c_tab0.Text = String.Format("Caratteristiche strato {0}", i + 1)

            c_stra_nom.Enabled = True
            c_stra_des.Enabled = True

            ' Each property has a _def checkbox that is always usable here and a value field
            ' enabled only while the checkbox is ticked. These lines use the checkbox state left
            ' from the previously displayed layer; enablement is set again below once this layer's
            ' own flags are loaded.
            c_stra_tipter_def.Enabled = True
            c_stra_tipter.Enabled = c_stra_tipter_def.Checked

            c_stra_coeter_def.Enabled = True
            c_stra_coeter.Enabled = c_stra_coeter_def.Checked

            c_stra_fiter_def.Enabled = True
            c_stra_fiter.Enabled = c_stra_fiter_def.Checked

            c_stra_suter_def.Enabled = True
            c_stra_suter.Enabled = c_stra_suter_def.Checked

            c_stra_quter_def.Enabled = True
            c_stra_quter.Enabled = c_stra_quter_def.Checked

            c_stra_rqdter_def.Enabled = True
            c_stra_rqdter.Enabled = c_stra_rqdter_def.Checked

            c_stra_mode1ter_def.Enabled = True
            c_stra_mode1ter.Enabled = c_stra_mode1ter_def.Checked

            c_stra_modg1ter_def.Enabled = True
            c_stra_modg1ter.Enabled = c_stra_modg1ter_def.Checked

            c_stra_conu1ter_def.Enabled = True
            c_stra_conu1ter.Enabled = c_stra_conu1ter_def.Checked

            c_stra_modeuter_def.Enabled = True
            c_stra_modeuter.Enabled = c_stra_modeuter_def.Checked

            c_stra_modguter_def.Enabled = True
            c_stra_modguter.Enabled = c_stra_modguter_def.Checked

            c_stra_gdter_def.Enabled = True
            c_stra_gdter.Enabled = c_stra_gdter_def.Checked

            c_stra_gtter_def.Enabled = True
            c_stra_gtter.Enabled = c_stra_gtter_def.Checked

            c_stra_ocrter_def.Enabled = True
            c_stra_ocrter.Enabled = c_stra_ocrter_def.Checked

            c_stra_kidter_def.Enabled = True
            c_stra_kidter.Enabled = c_stra_kidter_def.Checked

            c_stra_vester_def.Enabled = True
            c_stra_vester.Enabled = c_stra_vester_def.Checked

            c_stra_drter_def.Enabled = True
            c_stra_drter.Enabled = c_stra_drter_def.Checked

            c_stra_d50ter_def.Enabled = True
            c_stra_d50ter.Enabled = c_stra_d50ter_def.Checked

            c_stra_wlter_def.Enabled = True
            c_stra_wlter.Enabled = c_stra_wlter_def.Checked

            c_stra_wpter_def.Enabled = True
            c_stra_wpter.Enabled = c_stra_wpter_def.Checked

            ' Liquefaction has two options, si and no, both governed by the same checkbox.
            c_stra_liqter_def.Enabled = True
            c_stra_liqter_si.Enabled = c_stra_liqter_def.Checked
            c_stra_liqter_no.Enabled = c_stra_liqter_def.Checked

            ' m_str is indexed with the same number as the grid row, so the grid rows and the
            ' collection entries are expected to line up.
            c_stra_nom.Text = m_str(i).Nome
            c_stra_des.Text = m_str(i).Descrizione

            ' For each property the stored Def flag is written to the checkbox first and the
            ' field's Enabled is set from it again, so the field ends up enabled exactly when the
            ' layer's Def flag is True, before the value itself is copied in.
            c_stra_tipter_def.Checked = m_str(i).ClasseDef
            c_stra_tipter.Enabled = c_stra_tipter_def.Checked
            ' The soil-type field takes three values: the type plus separate soil and rock
            ' classes.
            c_stra_tipter.TerTipo = m_str(i).Classe
            c_stra_tipter.TerClasseTerreno = m_str(i).ClasseTerreno
            c_stra_tipter.TerClasseRoccia = m_str(i).ClasseRoccia

            c_stra_coeter_def.Checked = m_str(i).CoeDef
            c_stra_coeter.Enabled = c_stra_coeter_def.Checked
            c_stra_coeter.NumValore = m_str(i).Coe

            c_stra_fiter_def.Checked = m_str(i).FiDef
            c_stra_fiter.Enabled = c_stra_fiter_def.Checked
            c_stra_fiter.NumValore = m_str(i).Fi

            c_stra_suter_def.Checked = m_str(i).SuDef
            c_stra_suter.Enabled = c_stra_suter_def.Checked
            c_stra_suter.NumValore = m_str(i).Su

            c_stra_quter_def.Checked = m_str(i).QuDef
            c_stra_quter.Enabled = c_stra_quter_def.Checked
            c_stra_quter.NumValore = m_str(i).Qu

            c_stra_rqdter_def.Checked = m_str(i).RQDDef
            c_stra_rqdter.Enabled = c_stra_rqdter_def.Checked
            c_stra_rqdter.NumValore = m_str(i).RQD

            c_stra_mode1ter_def.Checked = m_str(i).ModE1Def
            c_stra_mode1ter.Enabled = c_stra_mode1ter_def.Checked
            c_stra_mode1ter.NumValore = m_str(i).ModE1

            c_stra_modg1ter_def.Checked = m_str(i).ModG1Def
            c_stra_modg1ter.Enabled = c_stra_modg1ter_def.Checked
            c_stra_modg1ter.NumValore = m_str(i).ModG1

            c_stra_conu1ter_def.Checked = m_str(i).CoefNu1Def
            c_stra_conu1ter.Enabled = c_stra_conu1ter_def.Checked
            c_stra_conu1ter.NumValore = m_str(i).CoefNu1

            c_stra_modeuter_def.Checked = m_str(i).ModEuDef
            c_stra_modeuter.Enabled = c_stra_modeuter_def.Checked
            c_stra_modeuter.NumValore = m_str(i).ModEu

            c_stra_modguter_def.Checked = m_str(i).ModGuDef
            c_stra_modguter.Enabled = c_stra_modguter_def.Checked
            c_stra_modguter.NumValore = m_str(i).ModGu

            c_stra_gdter_def.Checked = m_str(i).GdDef
            c_stra_gdter.Enabled = c_stra_gdter_def.Checked
            c_stra_gdter.NumValore = m_str(i).Gd

            c_stra_gtter_def.Checked = m_str(i).GtDef
            c_stra_gtter.Enabled = c_stra_gtter_def.Checked
            c_stra_gtter.NumValore = m_str(i).Gt

            c_stra_ocrter_def.Checked = m_str(i).OCRDef
            c_stra_ocrter.Enabled = c_stra_ocrter_def.Checked
            c_stra_ocrter.NumValore = m_str(i).OCR

            c_stra_kidter_def.Checked = m_str(i).KidDef
            c_stra_kidter.Enabled = c_stra_kidter_def.Checked
            c_stra_kidter.NumValore = m_str(i).Kid

            c_stra_vester_def.Checked = m_str(i).VsDef 'Vs
            c_stra_vester.Enabled = c_stra_vester_def.Checked
            ' Vs is stored in mm/s; the field holds it in the program's unit (index 0) and shows it in m/s.
            c_stra_vester.NumValore = UMis.ConvertiVelocita(m_str(i).Vs, UMis.UnitaVelocita.mm_s, 0)

            c_stra_drter_def.Checked = m_str(i).DrDef 'D_r
            c_stra_drter.Enabled = c_stra_drter_def.Checked
            c_stra_drter.NumValore = m_str(i).Dr

            c_stra_d50ter_def.Checked = m_str(i).D50Def 'D50
            c_stra_d50ter.Enabled = c_stra_d50ter_def.Checked
            c_stra_d50ter.NumValore = m_str(i).D50

            c_stra_wlter_def.Checked = m_str(i).WlDef 'Wl
            c_stra_wlter.Enabled = c_stra_wlter_def.Checked
            c_stra_wlter.NumValore = m_str(i).Wl

            c_stra_wpter_def.Checked = m_str(i).WpDef 'Wp
            c_stra_wpter.Enabled = c_stra_wpter_def.Checked
            c_stra_wpter.NumValore = m_str(i).Wp

            c_stra_liqter_def.Checked = m_str(i).LiquefDef
            c_stra_liqter_si.Enabled = c_stra_liqter_def.Checked
            c_stra_liqter_no.Enabled = c_stra_liqter_def.Checked

            ' Liquef picks which of the two options is set to checked; the other option is not
            ' assigned here.
            If m_str(i).Liquef Then
                c_stra_liqter_si.Checked = True
            Else
                c_stra_liqter_no.Checked = True
            End If
        End If

    End Sub

    Private Sub CtrDisegna(ByVal ott As Boolean)
        ' Drawing is skipped unless the drawing tab c_tab1 is showing, so callers can request it
        ' on any change while another tab is open.
        If c_tab.SelectedTab IsNot c_tab1 Then Return

        ' CadSospendiDisegno is held True while levels and styles are emptied and the stratigraphy
        ' is redrawn, and reset to False at the end; ott only decides whether the view is refit to
        ' the new content before that reset.
        c_cad.CadSospendiDisegno = True
        c_cad.CadSvuotaLivelliEStili()
        DisegnaStratigrafia(c_cad)
        If ott Then c_cad.CadVistaOttimizza()
        c_cad.CadSospendiDisegno = False
    End Sub

    Private Sub CtrCreaRelazioneWebCtr()
        ' As in CtrDisegna, the report is built only while its tab c_tab2 is selected.
        If c_tab.SelectedTab IsNot c_tab2 Then Return

        Dim rel As RelRelazione = CreaRelazioneStratigrafia(False)
        ' A Nothing result from CreaRelazioneStratigrafia ends the call without touching the
        ' browser control.
        If rel Is Nothing Then Return

        ' Navigation and drop are switched on for the browser control before App.RelApriWebCtr
        ' opens the report in it.
        c_web.AllowNavigation = True
        c_web.AllowWebBrowserDrop = True
        App.RelApriWebCtr(rel, c_web)
    End Sub

    Private Sub SegnalaDatoCambiato()
        ' No notification is raised while there is no layer collection. ISDatoCambiatoEvent is the
        ' backing delegate VB creates for the ISDatoCambiato event, and it is Nothing when nobody
        ' has subscribed.
        If m_str Is Nothing Then Return
        If ISDatoCambiatoEvent Is Nothing Then Return

        Dim gestore As ISDatoCambiatoEventHandler
        Dim c As Integer
        ' Handlers are called one by one from the invocation list in subscription order, each with
        ' this control as sender and empty arguments; an exception from one handler stops the
        ' rest.
        Dim lista As System.Delegate() = ISDatoCambiatoEvent.GetInvocationList()
        For c = 0 To lista.Length - 1
            gestore = CType(lista(c), ISDatoCambiatoEventHandler)
            gestore.Invoke(Me, EventArgs.Empty)
        Next
    End Sub

    Private Sub DisegnaStratigrafia(ByVal dis As ICadDisegno)

        ' Nothing is drawn until a layer collection exists.
        If m_str Is Nothing Then Return

        Dim u As Double = 1

        ' The Height > 0 test keeps the division below from using a zero height. When the control
        ' is taller than wide, u is the total soil height scaled by the width-to-height ratio:
        ' width 200, height 400 and a total height of 30 give 200 * 30 / 400 = 15.
        If c_cad.Height > 0 AndAlso c_cad.Height > c_cad.Width Then 'disposizione verticale

            u = (c_cad.Width * m_str.AltezzaTotaleTerreno()) / c_cad.Height

        Else
            ' Otherwise u is 80 percent of the total soil height: a total of 30 gives 24.
            u = 0.8 * m_str.AltezzaTotaleTerreno()
        End If

        ' u never goes below 1: a landscape stratigraphy of total height 1 gives 0.8 and is raised
        ' to 1, as is a zero result from a zero width or total height.
        u = Math.Max(1, u)


        ' In Selezione mode the overload gets -1 as row index instead of the grid's selected row.
        If m_mut = Modalita.Selezione Then
            'STAMPA breve dello pseudoprofilo (senza indicatori)

            DisegnaStratigrafia(dis, u, -1)

        Else
            'stampa completa dello pseudoprofilo
            DisegnaStratigrafia(dis, u, c_str.GriSelRig)


        End If

    End Sub
End Class
