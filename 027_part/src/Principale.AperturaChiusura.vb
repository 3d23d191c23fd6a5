' Runs the form's startup sequence with b_eventoff raised throughout, and on closing lets the exit
' routine's result decide whether the form actually closes.
Imports Microsoft.VisualBasic
Imports IS_MideVanBase.MideVanSub
Imports IS_MideVanCond03

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Apertura e chiusura programma "

    Private Sub Principale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        b_eventoff = True
        GeneraDatiEsempio()
        AggiornaControlli()
        ScriviRisultati()
        Me.Text = g_dp.IntestazioneProgramma()
        backUpEliminaTutti()
        b_eventoff = False
    End Sub

    Private Sub Principale_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Marked as modified regardless of real edits. A True result from ProgEsciFile cancels the
        ' close and keeps the form open.
        g_dp.DatiModificati = True
        e.Cancel = g_dp.ProgEsciFile(SaveFileDialog1, AddressOf FileSalvaTutto, True, False)
    End Sub

#End Region

End Class
