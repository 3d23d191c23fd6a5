' Opens the layer-by-layer correlation dialog that matches the current test type, and handles
' closing of the stratigraphy form. The toolbar button and the menu item both branch on gs_punpro
' and show the chosen dialog modally. DP tests of subtype dph or dpl get a warning instead of a
' dialog. When of_stratigrafia closes with OK the drawing is redrawn, then the form is detached
' from its owner and its field is cleared.
Imports IS_Esterni.GEO.GeoPunzoni.Gestione
Imports IS_Esterni.GEO.GeoPressio.Gestione
Imports IS_Risorse.Ottimizzazioni
Imports IS_MideVanCond03.GestionePrincipale
Imports IS_MideVanCond03.UtilityCond

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "DICHIARAZIONI"

    Private Enum NumeroFunzione
        Nessuna = 0
        ZoomFinestra = 100
        MisuraDistanza = 200
    End Enum

#End Region

#Region "EDITING"
    '-----FUNZIONE STRATIGRAFIA
    Private Sub tsb_straxstra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_straxstra.Click
        ' Only spt, cpt and dp are handled; any other value of gs_punpro makes the click do
        ' nothing.
        If gs_punpro = TipoProva.spt Then
            Dim stratoxstrato_spt As New Correl_strxstr
            stratoxstrato_spt.ShowDialog()
        ElseIf gs_punpro = TipoProva.cpt Then
            Dim stratoxstrato_cpt As New strxstr_cpt
            stratoxstrato_cpt.ShowDialog()
        ElseIf gs_punpro = TipoProva.dp Then
            ' Or evaluates both comparisons here; either subtype returns before any dialog is
            ' created.
            If gs_pundp = TipoDP.dph Or gs_pundp = TipoDP.dpl Then
                MessageBox.Show("Funzione non disponibile per questo strumento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim stratoxstrato_dp As New str_x_str_dp
            stratoxstrato_dp.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same branching as tsb_straxstra_Click; a change to one must be copied to the other, or the
    ''' menu and toolbar will behave differently.
    ''' </summary>
    Private Sub CorrelazStratoPerStratoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorrelazStratoPerStratoToolStripMenuItem.Click
        If gs_punpro = TipoProva.spt Then
            Dim stratoxstrato_spt As New Correl_strxstr
            stratoxstrato_spt.ShowDialog()
        ElseIf gs_punpro = TipoProva.cpt Then
            Dim stratoxstrato_cpt As New strxstr_cpt
            stratoxstrato_cpt.ShowDialog()
        ElseIf gs_punpro = TipoProva.dp Then
            If gs_pundp = TipoDP.dph Or gs_pundp = TipoDP.dpl Then
                MessageBox.Show("Funzione non disponibile per questo strumento.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim stratoxstrato_dp As New str_x_str_dp
            stratoxstrato_dp.ShowDialog()
        End If
    End Sub

    Private Sub of_stratigrafia_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles of_stratigrafia.FormClosed
        ' The redraw runs only on OK, so a cancelled stratigraphy edit leaves the drawing
        ' untouched.
        If of_stratigrafia.DialogResult = DialogResult.OK Then
            CadDisegnaTutto(True)
        End If
        ' Ownership is removed before the field is set to Nothing, while the reference is still
        ' available.
        Me.RemoveOwnedForm(of_stratigrafia)
        of_stratigrafia = Nothing
    End Sub
#End Region
End Class
