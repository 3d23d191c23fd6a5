Imports MideVan.UMis
Imports MideVan
''' <summary>
''' Dialog for the drawing limits, the origin and the MiniCad grid step. Each accepted entry is
''' written to the gp_ values at once. Annulla puts back the values held when the dialog opened.
''' </summary>
Public Class LimitiPendio
    Inherits System.Windows.Forms.Form

    Dim b_eventoff As Boolean

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The designer sets AutoScaleMode to None, so no automatic form scaling applies here.
        WGui.ScalaFontDpi(Me, 96)
        'Add any initialization after the InitializeComponent() call

    End Sub
    Private Sub LimitiPendio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' In demo mode only the four limits are locked. The origin and the grid step stay
        ' editable.
        If g_dp.DemoAttiva = True Then
            num_minx.NumReadOnly = True
            num_maxx.NumReadOnly = True
            num_miny.NumReadOnly = True
            num_maxy.NumReadOnly = True
        Else

            num_minx.NumReadOnly = False
            num_maxx.NumReadOnly = False
            num_miny.NumReadOnly = False
            num_maxy.NumReadOnly = False
        End If
        ' The snapshot is taken before any entry can change the gp_ values. It must stay ahead of
        ' AggiornaControlli and of any user edit, or Annulla would restore edited values.
        backup_crea()

        num_minx.NumGrandezza = UMisGrandezza.Lunghezza
        num_minx.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_minx.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
        num_maxx.NumGrandezza = UMisGrandezza.Lunghezza
        num_maxx.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_maxx.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
        num_miny.NumGrandezza = UMisGrandezza.Lunghezza
        num_miny.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_miny.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
        num_maxy.NumGrandezza = UMisGrandezza.Lunghezza
        num_maxy.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_maxy.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
        num_xorigine.NumGrandezza = UMisGrandezza.Lunghezza
        num_xorigine.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_xorigine.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
        num_yorigine.NumGrandezza = UMisGrandezza.Lunghezza
        num_yorigine.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_yorigine.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
        num_direzx.NumGrandezza = UMisGrandezza.Lunghezza
        num_direzx.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_direzx.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale
        num_direzy.NumGrandezza = UMisGrandezza.Lunghezza
        num_direzy.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
        num_direzy.NumIndiceUnita = UMis.UnitaLunghezza.CentimetroDecimale

        ' This runs after every field has its unit set, so the values are loaded in that unit.
        AggiornaControlli()

    End Sub
    ''' <summary>
    ''' This refills all eight fields from the gp_ values and clears every error mark, including
    ''' marks on fields other than the one just edited.
    ''' </summary>
    Sub AggiornaControlli()
        b_eventoff = True
        num_minx.NumValore = UMis.ConvertiLunghezza(gp_minx, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_minx, "")
        num_maxx.NumValore = UMis.ConvertiLunghezza(gp_maxx, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_maxx, "")
        num_miny.NumValore = UMis.ConvertiLunghezza(gp_miny, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_miny, "")
        num_maxy.NumValore = UMis.ConvertiLunghezza(gp_maxy, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_maxy, "")
        num_xorigine.NumValore = UMis.ConvertiLunghezza(gp_originx, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_xorigine, "")
        num_yorigine.NumValore = UMis.ConvertiLunghezza(gp_originy, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_yorigine, "")
        num_direzx.NumValore = UMis.ConvertiLunghezza(gp_pasgrx, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_direzx, "")
        num_direzy.NumValore = UMis.ConvertiLunghezza(gp_pasgry, UMis.UnitaLunghezza.MetroDecimale, UMis.UnitaLunghezza.CentimetroDecimale)
        err_prov.SetError(num_direzy, "")

        b_eventoff = False

    End Sub

#End Region

#Region " Backupponifica Gradevolanti "
    Dim bk_maxx As Double
    Dim bk_maxy As Double
    Dim bk_minx As Double
    Dim bk_miny As Double
    Dim bk_originx As Double
    Dim bk_originy As Double
    Dim bk_pasgrx As Double
    Dim bk_pasgry As Double

    Private Sub backup_crea()
        bk_maxx = gp_maxx
        bk_maxy = gp_maxy
        bk_minx = gp_minx
        bk_miny = gp_miny
        bk_originx = gp_originx
        bk_originy = gp_originy
        bk_pasgrx = gp_pasgrx
        bk_pasgry = gp_pasgry
    End Sub

    Private Sub backup_ripristina()
        gp_maxx = bk_maxx
        gp_maxy = bk_maxy
        gp_minx = bk_minx
        gp_miny = bk_miny
        gp_originx = bk_originx
        gp_originy = bk_originy
        gp_pasgrx = bk_pasgrx
        gp_pasgry = bk_pasgry
    End Sub
#End Region

#Region " Gestione eventi "

    Private Sub num_minx_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_minx.ISNumTextChanging
        err_prov.SetError(num_minx, "")
        ' Each check compares against the other values as they are stored now. Min must stay below
        ' max and at or below the origin. For example, with minx 0, maxx 50 and origin 0, moving
        ' the range to 100..200 needs maxx first, then the origin, then minx. Any other order is
        ' rejected.
        If e.ValoreNuovo < gp_maxx * 100 And e.ValoreNuovo <= gp_originx * 100 Then
            ' On rejection ConsentiModifica is left unset and the stored value does not change.
            e.ConsentiModifica = True
            gp_minx = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)

            AggiornaControlli()
        Else
            err_prov.SetError(num_minx, "Valore non corretto")
        End If

    End Sub

    Private Sub num_maxx_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_maxx.ISNumTextChanging
        err_prov.SetError(num_maxx, "")
        ' Max must be strictly above the origin. Min may equal the origin.
        If e.ValoreNuovo > gp_minx * 100 And e.ValoreNuovo > gp_originx * 100 Then
            e.ConsentiModifica = True
            gp_maxx = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)
            AggiornaControlli()
        Else
            err_prov.SetError(num_maxx, "Valore non corretto")
        End If
    End Sub

    Private Sub num_miny_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_miny.ISNumTextChanging
        err_prov.SetError(num_miny, "")
        If e.ValoreNuovo < gp_maxy * 100 And e.ValoreNuovo <= gp_originy * 100 Then
            e.ConsentiModifica = True
            gp_miny = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)
            AggiornaControlli()
        Else
            err_prov.SetError(num_miny, "Valore non corretto")
        End If
    End Sub

    Private Sub num_maxy_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_maxy.ISNumTextChanging
        err_prov.SetError(num_maxy, "")
        If e.ValoreNuovo > gp_miny * 100 And e.ValoreNuovo > gp_originy * 100 Then
            e.ConsentiModifica = True
            gp_maxy = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)
            AggiornaControlli()
        Else
            err_prov.SetError(num_maxy, "Valore non corretto")
        End If
    End Sub

    Private Sub num_xorigine_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_xorigine.ISNumTextChanging
        err_prov.SetError(num_xorigine, "")
        ' The origin may sit on min but not on max, which matches the tests on the limits. The
        ' stored value is scaled by 100 before the compare. With gp_maxx = 50, any entry below
        ' 5000 passes the upper test.
        If e.ValoreNuovo >= gp_minx * 100 And e.ValoreNuovo < gp_maxx * 100 Then
            e.ConsentiModifica = True
            gp_originx = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)
            AggiornaControlli()
        Else
            err_prov.SetError(num_xorigine, "Valore non corretto")
        End If
    End Sub

    Private Sub num_yorigine_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_yorigine.ISNumTextChanging
        err_prov.SetError(num_yorigine, "")
        If e.ValoreNuovo >= gp_miny * 100 And e.ValoreNuovo < gp_maxy * 100 Then
            e.ConsentiModifica = True
            gp_originy = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)
            AggiornaControlli()
        Else
            err_prov.SetError(num_yorigine, "Valore non corretto")
        End If
    End Sub

    Private Sub num_direzx_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_direzx.ISNumTextChanging
        err_prov.SetError(num_direzx, "")
        ' Zero and negative steps are rejected, and the previous step is kept.
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gp_pasgrx = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)
            AggiornaControlli()
        Else
            err_prov.SetError(num_direzx, "Il valore deve essere maggiore di 0!")
        End If
    End Sub

    Private Sub num_direzy_ISNumTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_direzy.ISNumTextChanging
        err_prov.SetError(num_direzy, "")
        If e.ValoreNuovo > 0 Then
            e.ConsentiModifica = True
            gp_pasgry = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.CentimetroDecimale, UMis.UnitaLunghezza.MetroDecimale)
            AggiornaControlli()
        Else
            err_prov.SetError(num_direzy, "Il valore deve essere maggiore di 0!")
        End If
    End Sub


    ''' <summary>
    ''' The values were already stored as each entry was accepted, so OK only closes the dialog.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click

        ' This is the only path that undoes the edits. Closing the dialog in any other way keeps
        ' whatever was accepted.
        backup_ripristina()
        Me.Close()

    End Sub

#End Region
End Class
