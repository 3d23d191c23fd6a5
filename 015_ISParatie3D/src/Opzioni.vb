''' <summary>
''' Dialog that edits the two shared values PR1_dx and PR1_dy. On load they are copied into the
''' numeric controls ctr_dx and ctr_dy. Confirming sets the OK result and writes the control values
''' back before closing, while cancelling closes without writing anything. While typing, each
''' control's change event refuses any new value not strictly between 0 and 5000, so 1 or 4999 is
''' accepted but 0 or 5000 is rejected. The constructor rescales fonts against 96 DPI after the
''' designer setup.
''' </summary>
Public Class Opzioni

    Private Sub btn_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_annulla.Click
        Me.Close()
    End Sub

    Private Sub btn_conf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_conf.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        PR1_dx = ctr_dx.NumValore
        PR1_dy = ctr_dy.NumValore

        Me.Close()
    End Sub

    Private Sub Opzioni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ctr_dx.NumValore = PR1_dx
        ctr_dy.NumValore = PR1_dy
    End Sub

    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        Me.InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub ctr_dx_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles ctr_dx.ISNumTextChanging
        If e.ValoreNuovo > 0 And e.ValoreNuovo < 5000 Then
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub
    Private Sub ctr_dy_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles ctr_dy.ISNumTextChanging
        If e.ValoreNuovo > 0 And e.ValoreNuovo < 5000 Then
            e.ConsentiModifica = True
        Else
            e.ConsentiModifica = False
        End If
    End Sub
End Class
