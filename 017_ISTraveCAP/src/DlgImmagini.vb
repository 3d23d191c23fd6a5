''' <summary>
''' Finestra che mostra un'immagine di aiuto: la figura interna Im2_form_imm_PBattivo (1 = EC2
''' figura 8.17) o, se Im2_form_imm_nomfil non e' vuoto, l'immagine di quel file.
''' </summary>
Public Class DlgImmagini
    Public Im2_form_imm_formtext As String = ""
    Public Im2_form_imm_PBattivo As Integer = 0
    Public Im2_form_imm_nomfil As String = ""

    Private Sub DlgImmagini_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Im2_form_imm_formtext
        If Im2_form_imm_nomfil <> "" AndAlso IO.File.Exists(Im2_form_imm_nomfil) Then
            c_immagine.Image = Image.FromFile(Im2_form_imm_nomfil)
        ElseIf Im2_form_imm_PBattivo = 1 Then
            c_immagine.Image = My.Resources.Resources.EC2_Figura8_17
        End If
    End Sub

    Private Sub c_bt_chiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_bt_chiudi.Click
        Me.Close()
    End Sub
End Class
