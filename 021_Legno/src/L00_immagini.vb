''' <summary>
''' Shows one of three picture boxes in this form, chosen by index l31_form_imm_PBattivo, and sizes
''' the form around it. The form takes its title from l31_form_imm_formtext and loads an image from
''' l31_form_imm_nomfil only when that name is not empty, so these values must be set before the
''' form loads. pbox_ turns an index into its control.
''' </summary>
Public Class L00_immagini
    Const L33_numero_immafini% = 2
    Dim pb_attivo As PictureBox

    Private Sub L00_immagini_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nu%
        For nu% = 0 To L33_numero_immafini - 1
            pbox_(nu%).Visible = False
        Next
        pb_attivo = pbox_(l31_form_imm_PBattivo)
        If l31_form_imm_nomfil <> "" Then pb_attivo.Load(l31_form_imm_nomfil)
        Me.Text = l31_form_imm_formtext
        pb_attivo.Left = 2 : pb_attivo.Top = 2
        ' The picture sits at 2,2, and the form is 10 wider and 32 taller than the picture to
        ' leave room around it.
        Me.Width = pb_attivo.Width + 10 : Me.Height = pb_attivo.Height + 32
        pb_attivo.Visible = True
    End Sub


    Function pbox_(ByVal indice%) As PictureBox
        If indice = 0 Then
            pbox_ = pb00_c : Exit Function
        End If
        If indice = 1 Then
            pbox_ = pb01_c : Exit Function
        End If
        If indice = 2 Then
            pbox_ = pb02_c : Exit Function
        End If
        ' Any index outside 0 to 2 shows a message and closes the form. The function still returns
        ' pb00_c, so the caller never gets Nothing.
        MsgBox("errore") : Me.Close()
        pbox_ = pb00_c
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        pb02_c.Load("E:\progetti12\custom\legno\le_mat_EN338.jpg")
    End Sub
End Class
