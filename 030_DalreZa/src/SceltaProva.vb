' Lets the user choose which test type to generate (SPT, CPT or DP) and how the depth steps are
' set, writing each choice straight into shared globals as controls change. On load the four
' globals are copied into the bk_ fields, and then the controls are filled from the globals. Each
' radio, checkbox and numeric handler writes its value back to gs_punpro, gs_pundov, gs_pascal or
' gs_pasprv. AggiornaControlli redraws both numeric boxes from the globals after each accepted
' edit. Confirm opens the matching generator form, while Cancel copies the bk_ values back so the
' globals end as they were before the form opened.
Imports MideVan

Public Class SceltaProva
    ''' <summary>
    ''' True while Load and AggiornaControlli push values into the controls, and False otherwise.
    ''' </summary>
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot of the four globals taken at load, so Annulla can undo every change the handlers
    ''' made.
    ''' </summary>
    Dim bk_pasprv As Double, bk_pascal As Double
    Dim bk_punpro As Module1.TipoProva
    Dim bk_pundov As Integer

    Public Sub New()
        InitializeComponent()
        WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub SceltaProva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This must run before any control is set, because checking CheckCentroStrato below fires
        ' its handler, which overwrites gs_pascal with 1; a later backup would lose the original
        ' step.
        backup_crea()

        b_eventoff = True

        ' Setting Checked raises CheckedChanged, whose handler rewrites gs_punpro with the same
        ' value.
        If gs_punpro = TipoProva.spt Then
            Butt_spt.Checked = True
        ElseIf gs_punpro = TipoProva.cpt Then
            Butt_cpt.Checked = True
        ElseIf gs_punpro = TipoProva.dp Then
            Butt_dp.Checked = True
        End If

        ' A gs_pundov other than TipoOrizz.cpass or 1 leaves both checkboxes and the step box's
        ' enabled state untouched.
        If gs_pundov = TipoOrizz.cpass Then
            CheckCentroStrato.Checked = True
            num_pascalcolo.Enabled = False
        ElseIf gs_pundov = 1 Then
            CheckPasCost.Checked = True
            num_pascalcolo.Enabled = True
        End If

        b_eventoff = False
        AggiornaControlli()

    End Sub


    Public Sub AggiornaControlli()

        b_eventoff = True

        '/////////////////////////
        '****** num_pascalcolo ******
        num_pascalcolo.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Millimetro)
        ' Globals hold metres and the boxes take centimetres, so 0.2 m is given as 20.
        num_pascalcolo.NumValore = UMis.ConvertiLunghezza(gs_pascal, UMis.UnitaLunghezza.metro, UMis.UnitaLunghezza.centimetro)
        ' Clears any error icon left by a rejected entry, since the box now shows the stored
        ' value.
        Err.SetError(num_pascalcolo, "")

        '/////////////////////////
        '****** num_pasprova ******
        num_pasprova.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Millimetro)
        num_pasprova.NumValore = UMis.ConvertiLunghezza(gs_pasprv, UMis.UnitaLunghezza.metro, UMis.UnitaLunghezza.centimetro)
        Err.SetError(num_pasprova, "")

        b_eventoff = False

    End Sub

    Private Sub backup_crea()
        bk_pasprv = gs_pasprv
        bk_pascal = gs_pascal
        bk_punpro = gs_punpro
        bk_pundov = gs_pundov

    End Sub

    ''' <summary>
    ''' Puts back the values saved at load, undoing edits from every handler.
    ''' </summary>
    Private Sub backup_ripristina()
        gs_pasprv = bk_pasprv
        gs_pascal = bk_pascal
        gs_punpro = bk_punpro
        gs_pundov = bk_pundov

    End Sub

    Private Sub Butt_spt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_spt.CheckedChanged

        ' Only the button becoming checked writes; the button losing its check raises the same
        ' event and is ignored.
        If Butt_spt.Checked Then gs_punpro = TipoProva.spt


    End Sub

    Private Sub Butt_cpt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_cpt.CheckedChanged
        If Butt_cpt.Checked Then gs_punpro = TipoProva.cpt

    End Sub

    Private Sub Butt_dp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Butt_dp.CheckedChanged
        If Butt_dp.Checked Then gs_punpro = TipoProva.dp

    End Sub

    Private Sub CheckCentroStrato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckCentroStrato.CheckedChanged
        If CheckCentroStrato.Checked Then
            num_pascalcolo.Enabled = False
            gs_pundov = TipoOrizz.cpass
            ' Centre-of-layer mode forces the step to 1 m, which the box takes as 100 cm.
            gs_pascal = 1

            AggiornaControlli()
        End If
    End Sub

    Private Sub CheckPasCost_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckPasCost.CheckedChanged
        If CheckPasCost.Checked Then
            num_pascalcolo.Enabled = True
            ' Unlike centre-of-layer mode, gs_pascal is kept here, so the step last shown in the
            ' box stays in force.
            gs_pundov = 1
        End If
    End Sub

    Private Sub num_pascalcolo_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_pascalcolo.ISNumTextChanging
        Err.SetError(num_pascalcolo, "")

        ' Accepts values from 10 cm up to, but not including, a bound computed from the layer
        ' data. If the bracket sums to 10, the limit is 10 / 5 * 100 = 200, so 10 to 199.99 pass.
        ' A rejected value does not set ConsentiModifica to True and leaves gs_pascal unchanged.
        If e.ValoreNuovo >= 10 And e.ValoreNuovo < (-gs_quosup(0) - gs_quosup(gs_nrostr - 1) + StratoAltezza(gs_nrostr - 1, 3)) / 5 * 100 Then
            e.ConsentiModifica = True
            gs_pascal = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.metro)

            AggiornaControlli()
        Else
            Err.SetError(num_pascalcolo, "Valore non corretto")
        End If
    End Sub


    Private Sub num_pasprova_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_pasprova.ISNumTextChanging
        Err.SetError(num_pasprova, "")

        ' The range is 1 to under 1000 cm; for example, 250 is stored as 2.5 m.
        If e.ValoreNuovo >= 1 And e.ValoreNuovo < 1000 Then
            e.ConsentiModifica = True
            gs_pasprv = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.centimetro, UMis.UnitaLunghezza.metro)

            AggiornaControlli()
        Else
            Err.SetError(num_pasprova, "Valore non corretto")
        End If
    End Sub
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        Dim esito As Boolean

        '**************** SPT ****************
        If Butt_spt.Checked Then
            Dim f As New SPTgen()
            f.StartPosition = FormStartPosition.Manual
            Dim loc As Point = Me.Location
            ' Places the generator form 10 pixels to the right of this form's right edge, level
            ' with its top.
            loc.X += 10 + Me.Width
            f.Location = loc
            If Not esito Then
                ' Only an OK result clears the previous results and closes this form; any other
                ' result leaves it open with the edited globals in place.
                If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    AzzeraRisultati()
                    Me.Close()
                End If
            End If
        End If

        If Butt_dp.Checked Then
            Dim f As New DPGen()
            f.StartPosition = FormStartPosition.Manual
            Dim loc As Point = Me.Location
            loc.X += 10 + Me.Width
            f.Location = loc
            If Not esito Then
                If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    AzzeraRisultati()
                    Me.Close()
                End If
            End If
        End If

        If Butt_cpt.Checked Then
            Dim f As New CPTGen()
            f.StartPosition = FormStartPosition.Manual
            Dim loc As Point = Me.Location
            loc.X += 10 + Me.Width
            f.Location = loc
            If Not esito Then
                If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    AzzeraRisultati()
                    Me.Close()
                End If
            End If

        End If

    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        ' Restoring before closing makes Cancel discard every edit, including the step forced to 1
        ' by centre-of-layer mode.
        backup_ripristina()
        Me.Close()

    End Sub
End Class
