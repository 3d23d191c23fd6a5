' Lets the user pick a geological age for each soil layer in a three-column grid, where top
' elevation and lithology are shown read-only and only the age column accepts edits. On load the
' form first saves the current global age indices into a local backup, then fills the grid with
' change events muted. Each accepted edit writes straight into the global array, so confirming
' needs no further step. Cancelling copies the backup back before closing.
Imports MideVan

Public Class Spt_Vs_etageol
        '---------------------------------------------------------------------
        Private b_eventoff As Boolean
        '---------------------------------------------------------------------
        Private bk_spt_vs_etageo(100) As Module1.SvEtaSpt
        '
        Private Sub Spt_Vs_etageol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            ' The backup must be taken before the grid can raise any edit, because edits overwrite
            ' the global array directly.
            backup_crea()

            b_eventoff = True
            ' With events muted, filling the grid does not write back into the global age array.
            AggiornaTabella()
            b_eventoff = False
        End Sub

#Region "Gestione backup"
        ''' <summary>
        ''' Stores the first gs_nrostr entries of the global age array. The restore routine reads
        ''' gs_nrostr again, so the layer count must not change while the form is open.
        ''' </summary>
        Private Sub backup_crea()
            Dim i As Integer
            '-------------------
            For i = 0 To gs_nrostr - 1
                bk_spt_vs_etageo(i) = gs_spt_vs_etageo(i)
            Next i
        End Sub
        '
        Private Sub backup_ripristina()
            Dim i As Integer
            '-------------------
            For i = 0 To gs_nrostr - 1
                gs_spt_vs_etageo(i) = bk_spt_vs_etageo(i)
            Next i
        End Sub
#End Region
        '
        Private Function ArraySptEta() As String()
            ' The position in this list is the index stored per layer, so 0 means Olocene and 1
            ' means Pleistocene.
            Dim ar_stringhe(1) As String

            ar_stringhe(0) = "Olocene"
            ar_stringhe(1) = "Pleistocene"
            ArraySptEta = ar_stringhe

        End Function

#Region "Aggiornamento griglie"
        Private Sub AggiornaTabella()
            Dim i As Integer
            '------------------------
            If gri_strat.GriNumRig <> gs_nrostr Or gri_strat.GriNumCol <> 3 Then
                gri_strat.GriTitoloRigAlt = 24
                gri_strat.GriTitoloColLar = 60
                gri_strat.GriImposta(gs_nrostr, 3, False)
                '-----------------------------------
                gri_strat.GriTitoloColonne(0).Larghezza = 60
                gri_strat.GriTitoloColonne(0).ColSfondo = Color.Azure
                gri_strat.GriTitoloColonne(0).Titolo = "Z sup"
                gri_strat.GriTitoloColonne(0).Descrizione = "|Quota superiore strato|"
                gri_strat.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                gri_strat.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
                gri_strat.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.longRidotta)
                gri_strat.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = Global.MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Tombola
                gri_strat.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2
                gri_strat.GriTitoloColonne(0).SolaLettura = True
                '------------------------------------------------
                gri_strat.GriTitoloColonne(1).Larghezza = 250
                gri_strat.GriTitoloColonne(1).ColSfondo = Color.Azure
                gri_strat.GriTitoloColonne(1).Titolo = "Litologia"
                gri_strat.GriTitoloColonne(1).Descrizione = "|Descrizione litologica|"
                gri_strat.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Stringa
                gri_strat.GriTitoloColonne(1).SolaLettura = True
                '---------------------------------------------------------
                gri_strat.GriTitoloColonne(2).Larghezza = 75
                gri_strat.GriTitoloColonne(2).ColSfondo = Color.Azure
                gri_strat.GriTitoloColonne(2).Titolo = "Età geologica"
                gri_strat.GriTitoloColonne(2).Descrizione = "|Età geologica strato|"
                gri_strat.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.ElencoStringhe
                gri_strat.GriTitoloColonne(2).TipoDatoElenco = ArraySptEta()
            End If
            For i = 0 To gs_nrostr - 1
                gri_strat.GriTitoloRighe(i).ColSfondo = Color.Azure
                gri_strat.GriTitoloRighe(i).Titolo = "Strato " & (i + 1)
                gri_strat.GriTitoloRighe(i).Descrizione = "Strato " & (i + 1)
                ' The grid receives 100 times the stored top elevation, e.g. 1.25 becomes 125,
                ' then it is formatted with the column's unit and two decimals.
                gri_strat.GriValoreNumero(i, 0) = gs_quosup(i) * 100
                gri_strat.GriValoreStringa(i, 1) = gs_litolo(i)
                ' The stored value is the list index, not the age text.
                gri_strat.GriValoreIndice(i, 2) = gs_spt_vs_etageo(i)
            Next i
        End Sub
#End Region
        '
#Region "Gestione della griglia degli strati"
        Private Sub gri_strat_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_strat.ISGriTextChanging
            ' Skips value changes raised while AggiornaTabella fills the grid.
            If b_eventoff Then Exit Sub
            Select Case e.ICol
                Case 2
                    ' The new list index is saved at once in the global array for that layer, so
                    ' the change survives even if no later step runs.
                    gs_spt_vs_etageo(e.IRig) = e.ValoreElencoStringheNuovo
                    e.ConsentiModifica = True
                Case Else
                    ' Rejects edits to elevation and lithology, which are also marked read-only.
                    e.ConsentiModifica = False
            End Select
        End Sub
#End Region
        '
#Region "Pulsanti di pannello"
        Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click
            '---------------------------------------------------------------------------------------------------------
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End Sub

        Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click
            '------------------------------------------------------------------------------------------------------
            DialogResult = Windows.Forms.DialogResult.No
            ' Restores the saved indices, undoing every edit made in the grid; callers see
            ' DialogResult.No rather than Cancel.
            backup_ripristina()
            Close()
        End Sub
#End Region

        Public Sub New()
            '-------------
            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

            '--> Cambio i font a seconda dell'impostazione definita
            MideVan.WGui.ScalaFontDpi(Me, 96)
        End Sub
    End Class
