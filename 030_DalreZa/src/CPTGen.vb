' Lets the user edit the global CPT test settings (tip area, sleeve area, tip opening radius,
' penetration speed, transformation coefficient and instrument type) by writing each accepted
' value straight into the gs_ globals. Load snapshots those globals into the bk_ fields, and any
' close without an OK result copies them back, so only Conferma keeps the edits. Each numeric
' handler validates its value, stores it and then calls AggiornaControlli so every control shows
' the globals again.
Option Strict On
Option Explicit On

Imports MideVan

Public Class CPTGen
    ''' <summary>
    ''' True while code itself is filling controls; only the coefficient text handler checks it, so
    ''' its own refresh is not taken as user input.
    ''' </summary>
    Private b_eventoff As Boolean
    Private bk_areapu, bk_supman As Double 'area punta e area manicotto
    Private bk_aperpu As Integer 'Raggio apertura punta
    Private bk_veloc As Double 'velocità di penetrazione
    Private bk_coetra As Double 'Coeff. trasformazione
    Private bk_punstru As TipoPenetrometroCPT

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ' Scala i font e le dimensioni dei Controls secondo i DPI schermo del PC
        WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub CPTGen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        backup_crea()
        b_eventoff = True
        cpt_strumento.BeginUpdate()
        cpt_strumento.Items.Add("Meccanico")
        cpt_strumento.Items.Add("Punta elettrica")
        cpt_strumento.Items.Add("Piezocono")
        ' The enum value is used directly as the list index, so the three items must stay in the
        ' same order as the enum values, and the reverse cast in
        ' cpt_strumento_SelectedIndexChanged relies on the same order.
        cpt_strumento.SelectedIndex = CInt(gs_punstru)
        cpt_strumento.EndUpdate()
        b_eventoff = False
        AggiornaControlli()

    End Sub
    ''' <summary>
    ''' Must run before any control is filled, because every later handler overwrites the globals
    ''' being saved here.
    ''' </summary>
    Private Sub backup_crea()
        bk_areapu = gs_areapu
        bk_supman = gs_supman
        bk_aperpu = gs_aperpu
        bk_veloc = gs_veloc
        bk_coetra = gs_coetra
        bk_punstru = gs_punstru
    End Sub

    ''' <summary>
    ''' Called from both Annulla and FormClosing, so a cancel copies the same snapshot back twice
    ''' with the same result.
    ''' </summary>
    Private Sub backup_ripristina()
        gs_areapu = bk_areapu
        gs_supman = bk_supman
        gs_aperpu = bk_aperpu
        gs_veloc = bk_veloc
        gs_coetra = bk_coetra
        gs_punstru = bk_punstru
    End Sub
    ''' <summary>
    ''' Reloads every control from the globals and clears all error marks, including those on
    ''' controls other than the one just edited.
    ''' </summary>
    Public Sub AggiornaControlli()
        b_eventoff = True

        'imposta cotrollo area_punta
        num_area.NumIndiceUnita = g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.NonDefinito)
        num_area.NumValore = gs_areapu
        Err.SetError(num_area, "")

        'imposta cotrollo area_manicotto
        num_supmanicotto.NumIndiceUnita = g_dp.UnitaMisura.get_IndiceTipologia(UMisConvenzioni.Tipologia.NonDefinito)
        num_supmanicotto.NumValore = gs_supman
        Err.SetError(num_supmanicotto, "")

        'imposta cotrollo raggio apertura punta
        num_apertura.NumValore = gs_aperpu
        Err.SetError(num_apertura, "")

        'imposta cotrollo velocità di prova
        num_velocita.NumValore = gs_veloc / 10
        Err.SetError(num_velocita, "")

        'imposta cotrollo coefficiente di trasformazione
        txt_cost_trasf.Text = gs_coetra.ToString
        Err.SetError(txt_cost_trasf, "")

        b_eventoff = False
    End Sub


    Private Sub num_area_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_area.ISNumTextChanging
        Err.SetError(num_area, "")
        ' Zero and negative values leave the global unchanged and only show an error mark;
        ' ConsentiModifica is then not set by this handler.
        If e.ValoreNuovo > 0.0# Then
            'imposta Area
            e.ConsentiModifica = True
            gs_areapu = e.ValoreNuovo
            AggiornaControlli()
        Else
            Err.SetError(num_area, "Valore non corretto")
        End If
    End Sub


    Private Sub num_supmanicotto_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_supmanicotto.ISNumTextChanging
        Err.SetError(num_supmanicotto, "")
        If e.ValoreNuovo > 0.0# Then
            'imposta Area
            e.ConsentiModifica = True
            gs_supman = e.ValoreNuovo
            AggiornaControlli()
        Else
            Err.SetError(num_supmanicotto, "Valore non corretto")
        End If
    End Sub


    Private Sub num_apertura_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_apertura.ISNumTextChanging
        Err.SetError(num_apertura, "")
        ' CInt rounds to the nearest integer before the check, so an entry of 0.4 becomes 0 and is
        ' rejected, while 1.6 is stored as 2.
        If CInt(e.ValoreNuovo) > 0 Then
            e.ConsentiModifica = True
            gs_aperpu = CInt(e.ValoreNuovo)
            AggiornaControlli()
        Else
            Err.SetError(num_apertura, "Valore non corretto")
        End If
    End Sub

    Private Sub num_velocita_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_velocita.ISNumTextChanging
        Err.SetError(num_velocita, "")
        If e.ValoreNuovo > 0.0# Then
            e.ConsentiModifica = True
            ' Inverse of the division in AggiornaControlli: entering 2 stores 20.
            gs_veloc = e.ValoreNuovo * 10.0#
            AggiornaControlli()
        Else
            Err.SetError(num_velocita, "Valore non corretto")
        End If
    End Sub

    Private Sub txt_cost_trasf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_cost_trasf.TextChanged
        If b_eventoff = True Then Exit Sub

        Err.SetError(txt_cost_trasf, "")
        Dim newval As Double
        Try
            ' Double.Parse without a format provider reads the text with the current culture's
            ' decimal separator.
            newval = Double.Parse(txt_cost_trasf.Text)
        Catch ex As Exception
            Err.SetError(txt_cost_trasf, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try

        ' Only values in the range from above 0 up to 100 inclusive are stored: 150 or -1 show an
        ' error and keep the previous coefficient.
        If newval <= 0.0# Then
            Err.SetError(txt_cost_trasf, "Valore non corretto")
        ElseIf newval > 100 Then
            Err.SetError(txt_cost_trasf, "Valore non corretto")
        Else
            gs_coetra = newval
        End If
    End Sub

    Private Sub cpt_strumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cpt_strumento.SelectedIndexChanged
        ' No b_eventoff check here, so setting SelectedIndex during Load runs this too and writes
        ' back the value it just read.
        gs_punstru = CType(cpt_strumento.SelectedIndex, TipoPenetrometroCPT)
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only the mechanical and electric tip types open the CPTdatiRicava dialog; every other
        ' instrument type gets the information message instead.
        If gs_punstru = TipoPenetrometroCPT.elettr Or gs_punstru = TipoPenetrometroCPT.meccan Then
            Using frmgen As New CPTdatiRicava()
                frmgen.ShowDialog(Me)
            End Using
        Else
            MessageBox.Show("Funzione non disponibile per il piezocono.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        ' An OK result is what stops FormClosing from restoring the snapshot.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
        backup_ripristina()
        Close()
    End Sub

    Private Sub CPTGen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close other than Conferma, including the window's close box, discards the edits by
        ' restoring the snapshot.
        If DialogResult <> DialogResult.OK Then
            backup_ripristina()
        End If
    End Sub

End Class
