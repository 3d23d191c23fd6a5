''' <summary>
''' Immagini di supporto (convenzioni, sigle, meccanismi della flangia), usate anche nella
''' relazione: mostra quella indicata da NA1_31_form_imm_PBattivo, o il file NA1_31_form_imm_nomfil.
''' </summary>
Public Class NA1_00_immagini

    ''' <summary>
    ''' Indices 0 to 13 return pb00 to pb13. Every other value, including negatives and anything
    ''' from 14 up, falls through to pb14.
    ''' </summary>
    Public Function pbox_(ByVal punimm As Integer) As System.Windows.Forms.PictureBox

        Select Case punimm
            Case 0 : Return pb00
            Case 1 : Return pb01
            Case 2 : Return pb02
            Case 3 : Return pb03
            Case 4 : Return pb04
            Case 5 : Return pb05
            Case 6 : Return pb06
            Case 7 : Return pb07
            Case 8 : Return pb08
            Case 9 : Return pb09
            Case 10 : Return pb10
            Case 11 : Return pb11
            Case 12 : Return pb12
            Case 13 : Return pb13
        End Select
        Return pb14

    End Function

    ''' <summary>
    ''' Visibility and the optional image are set only here. Load runs when the form is first shown,
    ''' so the index read from NA1_31_form_imm_PBattivo applies to that first showing.
    ''' </summary>
    Private Sub NA1_00_immagini_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Me.Text = NA1_31_form_imm_formtext
        For i = 0 To 14
            ' Exactly one box is visible, the one whose index equals NA1_31_form_imm_PBattivo.
            pbox_(i).Visible = (i = NA1_31_form_imm_PBattivo)
        Next i
        ' The existence check keeps Image.FromFile from throwing on a missing path. In that case
        ' the box keeps its design-time picture.
        If NA1_31_form_imm_nomfil <> "" AndAlso System.IO.File.Exists(NA1_31_form_imm_nomfil) Then
            pbox_(NA1_31_form_imm_PBattivo).Image = System.Drawing.Image.FromFile(NA1_31_form_imm_nomfil)
        End If

    End Sub

End Class
