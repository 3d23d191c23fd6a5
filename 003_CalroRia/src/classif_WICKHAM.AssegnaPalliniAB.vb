' Translates stored integer codes into which radio button on the form is selected, then runs
' further setup routines in a fixed order when the form loads. Each code counts through a grid of
' radio buttons row by row, and a code of zero leaves that group with nothing selected. The A1 and
' A2 codes are handled in one routine, where a zero A1 also disables four group boxes and skips A2
' entirely. A value beyond a code's range matches no case and leaves those buttons untouched.
Partial Public Class classif_WICKHAM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The button-setting routines run before ImpostaControlli, so that routine sees the selections
    ''' already in place.
    ''' </summary>
    Private Sub classif_WICKHAM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AssegnaPalliniA()
        AssegnaPalliniB()
        AssegnaPalliniC()
        AssegnaPalliniRel()
        ImpostaControlli()
    End Sub

    Public Sub AssegnaPalliniA()
        ' wick_A1 maps 1 to 12 onto a 3-by-4 grid: row is (n-1)\4+1 and column is (n-1) Mod 4+1,
        ' so 7 gives (6\4)+1=2 and (6 Mod 4)+1=3, selecting br_A1_2_3. A value above 12 matches no
        ' case and execution goes on to A2.
        Select Case wick_A1

            Case 0
                ' Checking and then unchecking the first button makes WinForms, with the default
                ' AutoCheck, clear any other checked button in the same container, leaving the
                ' group with no selection.
                br_A1_1_1.Checked = True
                br_A1_1_1.Checked = False
                gb_1.Enabled = False
                gb_2.Enabled = False
                gb_3.Enabled = False
                gb_4.Enabled = False
                ' Leaving here also skips the wick_A2 mapping, so when A1 is zero the A2 buttons
                ' keep whatever state they already had.
                Exit Sub

            Case 1
                br_A1_1_1.Checked = True
            Case 2
                br_A1_1_2.Checked = True
            Case 3
                br_A1_1_3.Checked = True
            Case 4
                br_A1_1_4.Checked = True
            Case 5
                br_A1_2_1.Checked = True
            Case 6
                br_A1_2_2.Checked = True
            Case 7
                br_A1_2_3.Checked = True
            Case 8
                br_A1_2_4.Checked = True
            Case 9
                br_A1_3_1.Checked = True
            Case 10
                br_A1_3_2.Checked = True
            Case 11
                br_A1_3_3.Checked = True
            Case 12
                br_A1_3_4.Checked = True
        End Select


        ' wick_A2 uses the same row and column rule over a 4-by-4 grid of 1 to 16, so 13 gives row
        ' 4, column 1 and selects br_A2_4_1.
        Select Case wick_A2

            ' Unlike A1, a zero here does not clear the group; as this is the last step, leaving
            ' only ends the method.
            Case 0
                Exit Sub
            Case 1
                br_A2_1_1.Checked = True
            Case 2
                br_A2_1_2.Checked = True
            Case 3
                br_A2_1_3.Checked = True
            Case 4
                br_A2_1_4.Checked = True
            Case 5
                br_A2_2_1.Checked = True
            Case 6
                br_A2_2_2.Checked = True
            Case 7
                br_A2_2_3.Checked = True
            Case 8
                br_A2_2_4.Checked = True
            Case 9
                br_A2_3_1.Checked = True
            Case 10
                br_A2_3_2.Checked = True
            Case 11
                br_A2_3_3.Checked = True
            Case 12
                br_A2_3_4.Checked = True
            Case 13
                br_A2_4_1.Checked = True
            Case 14
                br_A2_4_2.Checked = True
            Case 15
                br_A2_4_3.Checked = True
            Case 16
                br_A2_4_4.Checked = True
        End Select
    End Sub
    Public Sub AssegnaPalliniB()
        ' wick_B maps 1 to 42 onto six rows of seven: row (n-1)\7+1, column (n-1) Mod 7+1, so 20
        ' gives (19\7)+1=3 and (19 Mod 7)+1=6, selecting rb_B_3_6.
        Select Case wick_B
            Case 0
                ' The same check-then-uncheck as for A1 clears the B group when the code is zero,
                ' but no group boxes are disabled here.
                rb_B_1_1.Checked = True
                rb_B_1_1.Checked = False
                Exit Sub
            Case 1
                rb_B_1_1.Checked = True

            Case 2
                rb_B_1_2.Checked = True
            Case 3
                rb_B_1_3.Checked = True
            Case 4
                rb_B_1_4.Checked = True
            Case 5
                rb_B_1_5.Checked = True
            Case 6
                rb_B_1_6.Checked = True
            Case 7
                rb_B_1_7.Checked = True
            Case 8
                rb_B_2_1.Checked = True
            Case 9
                rb_B_2_2.Checked = True
            Case 10
                rb_B_2_3.Checked = True
            Case 11
                rb_B_2_4.Checked = True
            Case 12
                rb_B_2_5.Checked = True
            Case 13
                rb_B_2_6.Checked = True
            Case 14
                rb_B_2_7.Checked = True
            Case 15
                rb_B_3_1.Checked = True
            Case 16
                rb_B_3_2.Checked = True
            Case 17
                rb_B_3_3.Checked = True
            Case 18
                rb_B_3_4.Checked = True
            Case 19
                rb_B_3_5.Checked = True
            Case 20
                rb_B_3_6.Checked = True
            Case 21
                rb_B_3_7.Checked = True
            Case 22
                rb_B_4_1.Checked = True
            Case 23
                rb_B_4_2.Checked = True
            Case 24
                rb_B_4_3.Checked = True
            Case 25
                rb_B_4_4.Checked = True
            Case 26
                rb_B_4_5.Checked = True
            Case 27
                rb_B_4_6.Checked = True
            Case 28
                rb_B_4_7.Checked = True
            Case 29
                rb_B_5_1.Checked = True
            Case 30
                rb_B_5_2.Checked = True
            Case 31
                rb_B_5_3.Checked = True
            Case 32
                rb_B_5_4.Checked = True
            Case 33
                rb_B_5_5.Checked = True
            Case 34
                rb_B_5_6.Checked = True
            Case 35
                rb_B_5_7.Checked = True
            Case 36
                rb_B_6_1.Checked = True
            Case 37
                rb_B_6_2.Checked = True
            Case 38
                rb_B_6_3.Checked = True
            Case 39
                rb_B_6_4.Checked = True
            Case 40
                rb_B_6_5.Checked = True
            Case 41
                rb_B_6_6.Checked = True
            Case 42
                rb_B_6_7.Checked = True
        End Select

    End Sub

End Class
