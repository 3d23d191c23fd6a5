''' <summary>
''' Nuovo caso di carico come combinazione lineare dei casi esistenti: ogni sestetto di ogni
''' punto maglia è la somma dei sestetti di pari indice dei casi per il loro coefficiente (un
''' caso con meno sestetti non contribuisce a quelli che non ha).
''' </summary>
Public Class CasiCaricoMan

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
        dgv_casi.Columns.Add("caso", "Caso")
        dgv_casi.Columns.Add("coeff", "Coefficiente")
        dgv_casi.Columns(0).ReadOnly = True
        For i As Integer = 0 To PL2_cascar_num - 1
            dgv_casi.Rows.Add(PL2_cascar_nome(i) & " - " & PL2_cascar_desc(i), "0")
        Next
        For Each t As tipo_cas In [Enum].GetValues(GetType(tipo_cas))
            cb_tipo.Items.Add(t)
        Next
        cb_tipo.SelectedItem = tipo_cas.SLU
        txt_nome.Text = "Caso " & (PL2_cascar_num + 1).ToString
    End Sub

    ''' <summary>
    ''' Aggiunge il caso combinato; nessun caso nuovo se i casi sono al massimo o nessun
    ''' coefficiente è diverso da zero.
    ''' </summary>
    Private Sub bt_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_ok.Click
        Dim coeff(PL2_cascar_num - 1) As Double
        Dim usati As Boolean = False
        For i As Integer = 0 To PL2_cascar_num - 1
            Double.TryParse(Convert.ToString(dgv_casi.Rows(i).Cells(1).Value), coeff(i))
            If coeff(i) <> 0 Then usati = True
        Next
        If Not usati OrElse PL2_cascar_num >= MAX_CASI Then
            Me.DialogResult = DialogResult.Cancel
            Return
        End If
        Dim nc As Integer = PL2_cascar_num
        Dim nq As Integer = 0
        For i As Integer = 0 To PL2_cascar_num - 1
            If coeff(i) <> 0 Then nq = Math.Max(nq, PL2_cascar_numQuint(i))
        Next
        PL2_cascar_nome(nc) = txt_nome.Text
        PL2_cascar_tipo(nc) = CType(cb_tipo.SelectedItem, tipo_cas)
        PL2_sism(nc) = ck_sisma.Checked
        PL2_coeffMolt(nc) = 1
        PL2_cascar_numQuint(nc) = nq
        Dim desc As New List(Of String)
        For i As Integer = 0 To PL2_cascar_num - 1
            If coeff(i) <> 0 Then desc.Add(String.Format("{0}·{1}", coeff(i), PL2_cascar_nome(i)))
        Next
        PL2_cascar_desc(nc) = String.Join(" + ", desc)
        For ip As Integer = 0 To PL1_n_plinti - 1
            For j As Integer = 0 To nq - 1
                Dim n As Double = 0, mx As Double = 0, my As Double = 0, tx As Double = 0, ty As Double = 0
                For i As Integer = 0 To PL2_cascar_num - 1
                    If coeff(i) = 0 OrElse j >= PL2_cascar_numQuint(i) Then Continue For
                    n += coeff(i) * PL2_cascar_N(i, j, ip)
                    mx += coeff(i) * PL2_cascar_Mx(i, j, ip)
                    my += coeff(i) * PL2_cascar_My(i, j, ip)
                    tx += coeff(i) * PL2_cascar_Tx(i, j, ip)
                    ty += coeff(i) * PL2_cascar_Ty(i, j, ip)
                Next
                PL2_cascar_N(nc, j, ip) = n
                PL2_cascar_Mx(nc, j, ip) = mx
                PL2_cascar_My(nc, j, ip) = my
                PL2_cascar_Tx(nc, j, ip) = tx
                PL2_cascar_Ty(nc, j, ip) = ty
            Next
        Next
        PL2_cascar_num += 1
        RelazioneOk = False
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
