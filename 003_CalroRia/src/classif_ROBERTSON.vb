''' <summary>
''' Lets the user score four rated parameters by picking one radio button per group, and keeps the
''' choices and results in shared rob_* variables defined outside this class. On load the form shows
''' default choices, then restores the saved ones through CaricaValori when rob_compilato says a
''' previous run exists. The compute button copies the selections into the rob_* scores with
''' AssegnaValori, sums them, maps sums under 40 to text values for c, phi and a class, reports the
''' result in a message box, and closes with DialogResult OK. Every radio button's CheckedChanged
''' handler calls ColoriRb, so the highlight always follows the current selection.
''' </summary>
Public Class classif_ROBERTSON

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that the controls exist when the fonts are scaled,
        ' with 96 passed as the reference DPI.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Selects the first button of each group first, so a group whose saved score matches no button
    ''' still shows a valid choice.
    ''' </summary>
    Private Sub classif_ROBERTSON_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rb_a1_1_1.Checked = True
        rb_a2_1.Checked = True
        rb_a3_1.Checked = True
        rb_a4_1.Checked = True
        ' The saved values are loaded only after a completed computation has set rob_compilato, so
        ' on a first run the defaults above stay.
        If rob_compilato Then
            CaricaValori()
        End If
    End Sub
#Region "carica valori in form"
    ''' <summary>
    ''' Does the reverse of AssegnaValori: it turns the saved numeric scores back into checked radio
    ''' buttons. If a score matches no listed value, no button in that group is changed.
    ''' </summary>
    Public Sub CaricaValori()

        ' The scores 30, 27, 22 and 19 occur in both A1 sub-groups, so rob_A1s decides which one
        ' to check: 0 for the first (Is) set and 1 for the second (Su) set.
        If rob_A1s = 0 And rob_A1 = 30 Then rb_a1_1_1.Checked = True
        If rob_A1s = 0 And rob_A1 = 27 Then rb_a1_1_2.Checked = True
        If rob_A1s = 0 And rob_A1 = 22 Then rb_a1_1_3.Checked = True
        If rob_A1s = 0 And rob_A1 = 19 Then rb_a1_1_4.Checked = True

        If rob_A1s = 1 And rob_A1 = 30 Then rb_a1_2_1.Checked = True
        If rob_A1s = 1 And rob_A1 = 27 Then rb_a1_2_2.Checked = True
        If rob_A1s = 1 And rob_A1 = 22 Then rb_a1_2_3.Checked = True
        If rob_A1s = 1 And rob_A1 = 19 Then rb_a1_2_4.Checked = True
        ' From 17 down, each A1 score belongs to only one button, so rob_A1s is not tested.
        If rob_A1 = 17 Then rb_a1_2_5.Checked = True
        If rob_A1 = 15 Then rb_a1_2_6.Checked = True
        If rob_A1 = 10 Then rb_a1_2_7.Checked = True
        If rob_A1 = 6 Then rb_a1_2_8.Checked = True
        If rob_A1 = 2 Then rb_a1_2_9.Checked = True
        If rob_A1 = 1 Then rb_a1_2_10.Checked = True
        If rob_A1 = 0 Then rb_a1_2_11.Checked = True


        ' A2, A3 and A4 each map one score to one button, and their values match the ones set in
        ' AssegnaValori.
        If rob_A2 = 20 Then rb_a2_1.Checked = True
        If rob_A2 = 17 Then rb_a2_2.Checked = True
        If rob_A2 = 13 Then rb_a2_3.Checked = True
        If rob_A2 = 8 Then rb_a2_4.Checked = True
        If rob_A2 = 3 Then rb_a2_5.Checked = True

        If rob_A3 = 20 Then rb_a3_1.Checked = True
        If rob_A3 = 15 Then rb_a3_2.Checked = True
        If rob_A3 = 10 Then rb_a3_3.Checked = True
        If rob_A3 = 8 Then rb_a3_4.Checked = True
        If rob_A3 = 5 Then rb_a3_5.Checked = True

        If rob_A4 = 30 Then rb_a4_1.Checked = True
        If rob_A4 = 25 Then rb_a4_2.Checked = True
        If rob_A4 = 20 Then rb_a4_3.Checked = True
        If rob_A4 = 10 Then rb_a4_4.Checked = True
        If rob_A4 = 0 Then rb_a4_5.Checked = True

    End Sub
#End Region
#Region "elabora valori da form"
    ''' <summary>
    ''' Computes the total score, derives c, phi and class from it, stores everything in the rob_*
    ''' variables and closes the dialog with OK.
    ''' </summary>
    Private Sub bt_elabora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elabora.Click

        ' In demo mode the form closes at once without a DialogResult of OK, and no rob_* value is
        ' changed.
        If g_dp.DemoAttiva Then
            MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Close()
            Exit Sub
        End If

        ' Reads the selections into rob_A1 to rob_A4, and the sum below depends on it.
        AssegnaValori()

        ' The smallest possible total is 0 + 3 + 5 + 0 = 8 and the largest is 30 + 20 + 20 + 30 =
        ' 100. For example, 10 + 8 + 8 + 0 = 26.
        rob_calcolato = rob_A1 + rob_A2 + rob_A3 + rob_A4

        ' A total of exactly 40 takes the Else branch and gets no c, phi or class. For example, 17
        ' + 13 + 10 + 0 = 40.
        If rob_calcolato < 40 Then
            rob_CoePhi = True
            ' The ranges share their end points and Select Case uses the first Case that matches,
            ' so a boundary total goes to the higher band. For example, 35 gives "138 kPa", 30
            ' gives "86 kPa" and 25 gives "50~72 kPa". The example total 26 falls in Case 25 To 30
            ' and gives class IVb.
            Select Case rob_calcolato
                Case 35 To 40
                    rob_coe = "138 kPa"
                    rob_phi = "40 °"
                    rob_cls = "IVa"
                Case 30 To 35
                    rob_coe = "86 kPa"
                    rob_phi = "36 °"
                    rob_cls = "IVa"
                Case 25 To 30
                    rob_coe = "50~72 kPa"
                    rob_phi = "30~34 °"
                    rob_cls = "IVb"
                Case 20 To 25
                    rob_coe = "50~70 kPa"
                    rob_phi = "26~30 °"
                    rob_cls = "IVb"
                Case 15 To 20
                    rob_coe = "50~60 kPa"
                    rob_phi = "24~27.5 °"
                    rob_cls = "Va"
                ' Because every total is at least 8, every total under 40 falls into one of these
                ' cases, and rob_coe, rob_phi and rob_cls are always assigned in this branch.
                Case 5 To 15
                    rob_coe = "14~50 kPa"
                    rob_phi = "21~24 °"
                    rob_cls = "Vb"
            End Select
        Else
            ' The dash strings replace any c, phi and class left from an earlier run, so stale
            ' values are not kept next to the new total.
            rob_CoePhi = False
            rob_coe = "- - -"
            rob_phi = "- - -"
            rob_cls = "- - -"
        End If
        If rob_CoePhi Then
            ' rob_coe, rob_phi and rob_cls are strings, so the N2 format applies only to the
            ' numeric total, and the strings print as they are.
            MessageBox.Show(String.Format("SRMR = {0:N2}, calcolati anche c = {1:N2}, phi = {2:N2}, classe = {3:N2} .", rob_calcolato, _
                     rob_coe, rob_phi, rob_cls), "SRMR, c, phi, classe Calcolati!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(String.Format("SRMR = {0:N2}, > 40, non è possibile ricavare c, phi e classe ", rob_calcolato), _
                          "SRMR Calcolato!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' This flag makes the next opening of the form restore these choices through CaricaValori.
        rob_compilato = True
        ' The caller can use DialogResult OK to tell a completed computation from a cancel or demo
        ' close.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Closes without assigning any rob_* value or rob_compilato, so the values saved before are
    ''' kept.
    ''' </summary>
    Private Sub bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_annulla.Click
        Me.Close()
    End Sub
#Region "assegna valori"
    ''' <summary>
    ''' Writes one score and one description string per group, taken from the checked radio button.
    ''' The checks run in sequence, so if several buttons of a group are checked, the last matching
    ''' block wins.
    ''' </summary>
    Public Sub AssegnaValori()
        ' The first A1 sub-group sets rob_A1s to 0, which CaricaValori needs to tell these buttons
        ' from the Su buttons with the same scores.
        If rb_a1_1_1.Checked Then
            rob_A1 = 30
            rob_A1s = 0
            rob_A1_txt = "- Is > 10 MPa"
        End If
        If rb_a1_1_2.Checked Then
            rob_A1 = 27
            rob_A1s = 0
            rob_A1_txt = "- Is = 4 ~ 10 MPa"
        End If
        If rb_a1_1_3.Checked Then
            rob_A1 = 22
            rob_A1s = 0
            rob_A1_txt = "- Is = 2 ~ 4 MPa"
        End If
        If rb_a1_1_4.Checked Then
            rob_A1 = 19
            rob_A1s = 0
            rob_A1_txt = "- Is = 1 ~ 2 MPa"
        End If
        ' The first four Su buttons share scores with the Is buttons, so they set rob_A1s to 1.
        If rb_a1_2_1.Checked Then
            rob_A1 = 30
            rob_A1s = 1
            rob_A1_txt = "- Su > 250 MPa"
        End If
        If rb_a1_2_2.Checked Then
            rob_A1 = 27
            rob_A1s = 1
            rob_A1_txt = "- Su = 100 ~ 250 MPa"
        End If
        If rb_a1_2_3.Checked Then
            rob_A1 = 22
            rob_A1s = 1
            rob_A1_txt = "- Su = 50 ~ 100 MPa"
        End If
        If rb_a1_2_4.Checked Then
            rob_A1 = 19
            rob_A1s = 1
            rob_A1_txt = "- Su = 25 ~ 50 MPa"
        End If
        ' From here down, the Su buttons leave rob_A1s unchanged, because CaricaValori restores
        ' them by score alone.
        If rb_a1_2_5.Checked Then
            rob_A1 = 17
            rob_A1_txt = "- Su = 5 ~ 25 MPa"
        End If
        If rb_a1_2_6.Checked Then
            rob_A1 = 15
            rob_A1_txt = "- Su = 1 ~ 5 MPa"
        End If
        If rb_a1_2_7.Checked Then
            rob_A1 = 10
            rob_A1_txt = "- Su = 0.6 ~ 1.0 MPa"
        End If
        If rb_a1_2_8.Checked Then
            rob_A1 = 6
            rob_A1_txt = "- Su = 0.15 ~ 0.6 MPa"
        End If
        If rb_a1_2_9.Checked Then
            rob_A1 = 2
            rob_A1_txt = "- Su = 0.08 ~ 0.15 MPa"
        End If
        If rb_a1_2_10.Checked Then
            rob_A1 = 1
            rob_A1_txt = "- Su = 0.04 ~ 0.08 MPa"
        End If
        If rb_a1_2_11.Checked Then
            rob_A1 = 0
            rob_A1_txt = "- Su < 0.04 MPa"
        End If

        ' Each rob_*_txt string keeps a readable description of the chosen range along with its
        ' numeric score.
        If rb_a2_1.Checked Then
            rob_A2 = 20
            rob_A2_txt = "- RQD = 90 ~ 100 %"
        End If
        If rb_a2_2.Checked Then
            rob_A2 = 17
            rob_A2_txt = "- RQD = 75 ~ 90 %"
        End If
        If rb_a2_3.Checked Then
            rob_A2 = 13
            rob_A2_txt = "- RQD = 50 ~ 75 %"
        End If
        If rb_a2_4.Checked Then
            rob_A2 = 8
            rob_A2_txt = "- RQD = 25 ~ 50 %"
        End If
        If rb_a2_5.Checked Then
            rob_A2 = 3
            rob_A2_txt = "- RQD < 25 %"
        End If

        ' The A3 scores drop from 20 to 5 as S gets smaller. No choice in this group gives 0,
        ' which is why the total can never be below 8.
        If rb_a3_1.Checked Then
            rob_A3 = 20
            rob_A3_txt = "- S > 2 m"
        End If
        If rb_a3_2.Checked Then
            rob_A3 = 15
            rob_A3_txt = "- S = 0.6 ~ 2 m"
        End If
        If rb_a3_3.Checked Then
            rob_A3 = 10
            rob_A3_txt = "- S = 0.2 ~ 0.6 m"
        End If
        If rb_a3_4.Checked Then
            rob_A3 = 8
            rob_A3_txt = "- S = 0.06 ~ 0.2 m"
        End If
        If rb_a3_5.Checked Then
            rob_A3 = 5
            rob_A3_txt = "- S < 0.06 m"
        End If

        If rb_a4_1.Checked Then
            rob_A4 = 30
            rob_A4_txt = "- Condizioni = molto scabre, non continue, chiuse, pareti non alterate"
        End If
        If rb_a4_2.Checked Then
            rob_A4 = 25
            rob_A4_txt = "- Condizioni = leggermente scabre, continue, apertura < 1 mm, pareti leggermente alterate"
        End If
        If rb_a4_3.Checked Then
            rob_A4 = 20
            rob_A4_txt = "- Condizioni = leggermente scabre, continue, apertura < 1 mm, pareti alterate"
        End If
        If rb_a4_4.Checked Then
            rob_A4 = 10
            rob_A4_txt = "- Condizioni = Piane o lisce, continue, apertura 1 – 5 mm, riempimento < 5 mm"
        End If
        ' A score of 0 here, together with A1 at 0, is what allows the smallest total of 8.
        If rb_a4_5.Checked Then
            rob_A4 = 0
            rob_A4_txt = "- Condizioni = Continue, apertura > 5 mm, riempimento > 5 mm (da applicare sempre se Su < 1 MPa)"
        End If


    End Sub
#End Region
#Region "colori"
    ''' <summary>
    ''' Gives every checked button a semi-transparent blue background (alpha 80, RGB 50, 50, 255)
    ''' and clears all the others to Transparent. It repaints every group each time, so it does not
    ''' depend on which button changed.
    ''' </summary>
    Public Sub ColoriRb()
        ' The Else branch is needed because a button that was just unchecked must lose the
        ' highlight it got earlier.
        If rb_a4_1.Checked Then rb_a4_1.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a4_1.BackColor = Color.Transparent
        If rb_a4_2.Checked Then rb_a4_2.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a4_2.BackColor = Color.Transparent
        If rb_a4_3.Checked Then rb_a4_3.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a4_3.BackColor = Color.Transparent
        If rb_a4_4.Checked Then rb_a4_4.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a4_4.BackColor = Color.Transparent
        If rb_a4_5.Checked Then rb_a4_5.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a4_5.BackColor = Color.Transparent

        If rb_a3_1.Checked Then rb_a3_1.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a3_1.BackColor = Color.Transparent
        If rb_a3_2.Checked Then rb_a3_2.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a3_2.BackColor = Color.Transparent
        If rb_a3_3.Checked Then rb_a3_3.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a3_3.BackColor = Color.Transparent
        If rb_a3_4.Checked Then rb_a3_4.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a3_4.BackColor = Color.Transparent
        If rb_a3_5.Checked Then rb_a3_5.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a3_5.BackColor = Color.Transparent

        If rb_a2_1.Checked Then rb_a2_1.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a2_1.BackColor = Color.Transparent
        If rb_a2_2.Checked Then rb_a2_2.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a2_2.BackColor = Color.Transparent
        If rb_a2_3.Checked Then rb_a2_3.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a2_3.BackColor = Color.Transparent
        If rb_a2_4.Checked Then rb_a2_4.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a2_4.BackColor = Color.Transparent
        If rb_a2_5.Checked Then rb_a2_5.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a2_5.BackColor = Color.Transparent

        ' Both A1 sub-groups are repainted, so a highlight left in the sub-group that is not in
        ' use is cleared as well.
        If rb_a1_1_1.Checked Then rb_a1_1_1.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_1_1.BackColor = Color.Transparent
        If rb_a1_1_2.Checked Then rb_a1_1_2.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_1_2.BackColor = Color.Transparent
        If rb_a1_1_3.Checked Then rb_a1_1_3.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_1_3.BackColor = Color.Transparent
        If rb_a1_1_4.Checked Then rb_a1_1_4.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_1_4.BackColor = Color.Transparent

        If rb_a1_2_1.Checked Then rb_a1_2_1.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_1.BackColor = Color.Transparent
        If rb_a1_2_2.Checked Then rb_a1_2_2.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_2.BackColor = Color.Transparent
        If rb_a1_2_3.Checked Then rb_a1_2_3.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_3.BackColor = Color.Transparent
        If rb_a1_2_4.Checked Then rb_a1_2_4.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_4.BackColor = Color.Transparent
        If rb_a1_2_5.Checked Then rb_a1_2_5.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_5.BackColor = Color.Transparent
        If rb_a1_2_6.Checked Then rb_a1_2_6.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_6.BackColor = Color.Transparent
        If rb_a1_2_7.Checked Then rb_a1_2_7.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_7.BackColor = Color.Transparent
        If rb_a1_2_8.Checked Then rb_a1_2_8.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_8.BackColor = Color.Transparent
        If rb_a1_2_9.Checked Then rb_a1_2_9.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_9.BackColor = Color.Transparent
        If rb_a1_2_10.Checked Then rb_a1_2_10.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_10.BackColor = Color.Transparent
        If rb_a1_2_11.Checked Then rb_a1_2_11.BackColor = Color.FromArgb(80, 50, 50, 255) Else rb_a1_2_11.BackColor = Color.Transparent

    End Sub
#End Region
#Region "radio buttons"
#Region "A4"
    ''' <summary>
    ''' A change of selection in a group raises CheckedChanged for the button that was unchecked and
    ''' for the one that was checked. Both calls repaint everything, so the final colours are right
    ''' whichever event comes last.
    ''' </summary>
    Private Sub rb_a4_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a4_1.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a4_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a4_2.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a4_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a4_3.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a4_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a4_4.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a4_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a4_5.CheckedChanged


        ColoriRb()
    End Sub

#End Region
#Region "A2"
    Private Sub rb_a2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a2_1.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a2_2.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a2_3.CheckedChanged


        ColoriRb()
    End Sub
    Private Sub rb_a2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a2_4.CheckedChanged


        ColoriRb()
    End Sub
    Private Sub rb_a2_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a2_5.CheckedChanged


        ColoriRb()
    End Sub

#End Region
#Region "A3"
    Private Sub rb_a3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a3_1.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a3_2.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a3_3.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a3_4.CheckedChanged


        ColoriRb()
    End Sub
    Private Sub rb_a3_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a3_5.CheckedChanged

        ColoriRb()
    End Sub

#End Region
#Region "A1"

    ''' <summary>
    ''' The A1 handlers cover the Su sub-group first and then the Is sub-group, and they all do the
    ''' same repaint.
    ''' </summary>
    Private Sub rb_a1_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_1.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_2.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_3.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a1_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_4.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_5.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a1_2_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_6.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_7.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_8.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_9.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_10.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_a1_2_11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_2_11.CheckedChanged
        ColoriRb()
    End Sub
    ''' <summary>
    ''' Checking buttons in code, as Load and CaricaValori do, also raises these handlers, so the
    ''' highlight is correct as soon as the form is shown.
    ''' </summary>
    Private Sub rb_a1_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_1_1.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a1_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_1_2.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a1_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_1_3.CheckedChanged
        ColoriRb()
    End Sub
    Private Sub rb_a1_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_a1_1_4.CheckedChanged
        ColoriRb()
    End Sub
#End Region
#End Region
#Region "azzera dati"
    ''' <summary>
    ''' Asks for confirmation first. If the answer is No, neither the saved data nor the form is
    ''' touched.
    ''' </summary>
    Private Sub bt_azzera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_azzera.Click

        Dim scelta As DialogResult = MessageBox.Show("Azzerare i dati e ripristinare il default?", "Attenxione", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If scelta = Windows.Forms.DialogResult.Yes Then
            ' ResetDatiROB is called before the buttons are reset. The form then goes back to the
            ' same defaults that Load sets, and each Checked change repaints through ColoriRb.
            ResetDatiROB()
            ' These assignments change only the form. The rob_* scores are not written again until
            ' the compute button runs AssegnaValori.
            rb_a1_1_1.Checked = True
            rb_a2_1.Checked = True
            rb_a3_1.Checked = True
            rb_a4_1.Checked = True
        End If
    End Sub
#End Region

End Class
