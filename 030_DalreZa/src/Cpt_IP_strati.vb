' Dialog for editing the average plasticity index of each soil layer, working directly on the
' shared arrays gs_nrostr, gs_quosup, gs_litolo and gs_straip. On load it copies gs_straip into a
' backup and fills a three-column grid, with top elevation and lithology read-only. Accepted grid
' edits are written straight into gs_straip. Confirm keeps them; cancelling, or any other close
' without an OK result, copies the backup back.
Imports MideVan
Imports IS_MideVanCond03

Public Class Cpt_IP_strati
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Holds indices 0 to 100, so the backup loops need gs_nrostr to be at most 101.
    ''' </summary>
    Private bk_straip(100) As Double

    Private Sub Cpt_IP_strati_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.backup_crea()
        ' Set while the grid is filled so the text-changing handler ignores values written by code
        ' rather than typed by the user.
        Me.b_eventoff = True
        Me.AggiornaTabella()
        Me.b_eventoff = False

    End Sub

    Private Sub backup_crea()
        Dim i_strato As Integer
        ' Must run before any edit, since edits overwrite gs_straip in place and this copy is the
        ' only way back.
        For i_strato = 0 To gs_nrostr - 1
            bk_straip(i_strato) = gs_straip(i_strato)
        Next

    End Sub

    Private Sub backup_ripristina()
        Dim i_strato As Integer
        For i_strato = 0 To gs_nrostr - 1
            gs_straip(i_strato) = bk_straip(i_strato)
        Next

    End Sub

    Private Sub AggiornaTabella()
        Dim i_strato As Integer

        ' The grid is rebuilt only when its shape differs from gs_nrostr rows by 3 columns;
        ' otherwise only the row values below are refreshed.
        If Me.gri_strat.GriNumRig <> gs_nrostr Or Me.gri_strat.GriNumCol <> 3 Then
            Me.gri_strat.GriTitoloRigAlt = 24
            Me.gri_strat.GriTitoloColLar = 60
            Me.gri_strat.GriImposta(gs_nrostr, 3, False)
            ' Colonna 0
            Me.gri_strat.GriTitoloColonne(0).Larghezza = 60
            Me.gri_strat.GriTitoloColonne(0).ColSfondo = Color.Azure
            Me.gri_strat.GriTitoloColonne(0).Titolo = "Z sup"
            Me.gri_strat.GriTitoloColonne(0).Descrizione = "|Quota superiore strato|"
            Me.gri_strat.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.tpdNumero
            Me.gri_strat.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            Me.gri_strat.GriTitoloColonne(0).TipoDatoIndiceUnita = 1
            Me.gri_strat.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            Me.gri_strat.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrRound
            Me.gri_strat.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2
            Me.gri_strat.GriTitoloColonne(0).SolaLettura = True

            ' Colonna 1 
            Me.gri_strat.GriTitoloColonne(1).Larghezza = 250
            Me.gri_strat.GriTitoloColonne(1).ColSfondo = Color.Azure
            Me.gri_strat.GriTitoloColonne(1).Titolo = "Litologia"
            Me.gri_strat.GriTitoloColonne(1).Descrizione = "|Descrizione litologica|"
            Me.gri_strat.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.tpdTesto
            Me.gri_strat.GriTitoloColonne(1).SolaLettura = True
            ' Colonna 2
            Me.gri_strat.GriTitoloColonne(2).Larghezza = 75
            Me.gri_strat.GriTitoloColonne(2).ColSfondo = Color.Azure
            Me.gri_strat.GriTitoloColonne(2).Titolo = "Indice di plast."
            Me.gri_strat.GriTitoloColonne(2).Descrizione = "|Indice di plasticità media dello strato|"
            Me.gri_strat.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.tpdNumero
            Me.gri_strat.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ArrRound
            Me.gri_strat.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 2


        End If

        For i_strato = 0 To gs_nrostr - 1
            Me.gri_strat.GriTitoloRighe(i_strato).ColSfondo = Color.Azure
            Me.gri_strat.GriTitoloRighe(i_strato).Titolo = "Strato " & CStr(i_strato + 1)
            Me.gri_strat.GriTitoloRighe(i_strato).Descrizione = "Strato " & CStr(i_strato + 1)
            ' The stored top elevation is shown multiplied by 100, so 1.25 is displayed as 125
            ' with two decimals.
            Me.gri_strat.GriValoreNumero(i_strato, 0) = gs_quosup(i_strato) * 100
            Me.gri_strat.GriValoreStringa(i_strato, 1) = gs_litolo(i_strato)
            Me.gri_strat.GriValoreNumero(i_strato, 2) = gs_straip(i_strato)
        Next

    End Sub


    Private Sub gri_strat_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_strat.ISGriTextChanging
        If Me.b_eventoff Then Exit Sub

        ' Columns 0 and 1 have empty branches that leave ConsentiModifica unchanged.
        Select Case e.ICol
            Case 0

            Case 1

            Case 2

                ' The range is strict on both ends: 0 and 100 are refused, while 0.5 or 99.9 are
                ' stored.
                If e.ValoreNumeroNuovo < 100 And e.ValoreNumeroNuovo > 0 Then
                    ' The global is updated here, while the edit is being accepted, so the grid
                    ' and gs_straip stay in step without a separate save step.
                    gs_straip(e.IRig) = e.ValoreNumeroNuovo
                    e.ConsentiModifica = True
                Else
                    e.ConsentiModifica = False
                End If

            ' Any column index other than 0 to 2 is refused.
            Case Else
                e.ConsentiModifica = False
        End Select

    End Sub


    Private Sub Conferma_Click(sender As System.Object, e As System.EventArgs) Handles Conferma.Click
        ' The result is set before Close so the FormClosing handler sees OK and keeps the edits.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    Private Sub Annulla_Click(sender As System.Object, e As System.EventArgs) Handles Annulla.Click
        ' Because No is not OK, FormClosing restores the backup a second time, copying back the
        ' same values.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.backup_ripristina()
        Me.Close()

    End Sub

    Private Sub Cpt_IP_strati_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close that is not a confirmation puts back the values saved at load.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            Me.backup_ripristina()
        End If

    End Sub

    Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        WGui.ScalaFontDpi(Me, 96)

    End Sub
End Class
