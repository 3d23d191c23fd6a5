''' <summary>
''' Sollecitazioni dovute alle tamponature su ogni punto maglia, sommate a ogni sestetto (per il
''' coefficiente del caso) quando il loro uso è attivo.
''' </summary>
Public Class CasiCarico_Tamp

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
        txt_desc.Text = PL2_cascar_tamp_desc
        For Each t As String In New String() {"N", "Mx", "My", "Tx", "Ty"}
            dgv_tamp.Columns.Add(t, t)
        Next
        For i As Integer = 0 To PL1_n_plinti - 1
            dgv_tamp.Rows.Add(PL2_cascar_tamp_N(i), PL2_cascar_tamp_Mx(i), PL2_cascar_tamp_My(i), PL2_cascar_tamp_Tx(i), PL2_cascar_tamp_Ty(i))
            dgv_tamp.Rows(i).HeaderCell.Value = NomePuntoMaglia(i)
        Next
    End Sub

    ''' <summary>Salva descrizione e sollecitazioni; un valore non numerico vale 0.</summary>
    Private Sub bt_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_ok.Click
        PL2_cascar_tamp_desc = txt_desc.Text
        For i As Integer = 0 To PL1_n_plinti - 1
            PL2_cascar_tamp_N(i) = Valore(i, 0)
            PL2_cascar_tamp_Mx(i) = Valore(i, 1)
            PL2_cascar_tamp_My(i) = Valore(i, 2)
            PL2_cascar_tamp_Tx(i) = Valore(i, 3)
            PL2_cascar_tamp_Ty(i) = Valore(i, 4)
        Next
        RelazioneOk = False
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Function Valore(ByVal r As Integer, ByVal c As Integer) As Double
        Dim v As Double
        Double.TryParse(Convert.ToString(dgv_tamp.Rows(r).Cells(c).Value), v)
        Return v
    End Function

End Class
