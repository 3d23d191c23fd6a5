''' <summary>
''' Collects a set of choices through blocks of option buttons, plus numeric input controls, and
''' computes a single index N from them. Each button's CheckedChanged handler passes its block
''' number to ColoreRB, which repaints every button of that block: checked buttons get a tint and
''' the rest become transparent, so the current choice stands out. The Ja buttons sit in three rows,
''' and their handlers also call AzzeraRbJa to uncheck the other two rows, so one Ja choice is held
''' across all rows. CalcolaN turns each block's checked button into a value through ValoreScelto
''' and combines those values with the RQD control; the compute button shows the result unless demo
''' mode is on, and the reset button restores the starting choices.
''' </summary>
Public Class classif_SeG

    Private Sub classif_SeG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Builds the designer controls first, then passes the whole form to MideVan.WGui.ScalaFontDpi.
    ''' That order matters because the scaling call can only reach controls that InitializeComponent
    ''' has already created.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    ''' <summary>
    ''' Recolors one whole block of option buttons, not just the one that raised the event. Each
    ''' button is tested on its own, so the tint follows whatever is checked at the moment of the
    ''' call, even when several buttons are checked. A tp other than 1, 2 or 3 matches no Case and
    ''' changes nothing.
    ''' </summary>
    Public Sub ColoreRB(ByVal tp As Integer)
        ' Block 1 holds both the Jn and the Jr buttons, block 2 holds the 17 Ja buttons of all
        ' three rows, and block 3 holds the Jw and A6 buttons. A change in any button of a block
        ' repaints every button in that block.
        Select Case tp
            Case 1
                If rb_jn_1.Checked Then
                    ' Color.FromArgb takes alpha first, so this is a blue at alpha 80 out of 255
                    ' and lets the form background show through. Every tinted button in the method
                    ' uses this same value; change them all together or the highlight becomes
                    ' uneven.
                    rb_jn_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_1.BackColor = Color.Transparent
                End If
                If rb_jn_2.Checked Then
                    rb_jn_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_2.BackColor = Color.Transparent
                End If
                If rb_jn_3.Checked Then
                    rb_jn_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_3.BackColor = Color.Transparent
                End If
                If rb_jn_4.Checked Then
                    rb_jn_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_4.BackColor = Color.Transparent
                End If
                If rb_jn_5.Checked Then
                    rb_jn_5.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_5.BackColor = Color.Transparent
                End If
                If rb_jn_6.Checked Then
                    rb_jn_6.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_6.BackColor = Color.Transparent
                End If
                If rb_jn_7.Checked Then
                    rb_jn_7.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_7.BackColor = Color.Transparent
                End If
                If rb_jn_8.Checked Then
                    rb_jn_8.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_8.BackColor = Color.Transparent
                End If
                If rb_jn_9.Checked Then
                    rb_jn_9.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jn_9.BackColor = Color.Transparent
                End If
                ' The Jr buttons are painted in the same case as Jn, so a click on a Jn button
                ' also refreshes the Jr tints, and the other way round.
                If rb_jr_1.Checked Then
                    rb_jr_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_1.BackColor = Color.Transparent
                End If
                If rb_jr_2.Checked Then
                    rb_jr_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_2.BackColor = Color.Transparent
                End If
                If rb_jr_3.Checked Then
                    rb_jr_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_3.BackColor = Color.Transparent
                End If
                If rb_jr_4.Checked Then
                    rb_jr_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_4.BackColor = Color.Transparent
                End If
                If rb_jr_5.Checked Then
                    rb_jr_5.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_5.BackColor = Color.Transparent
                End If
                If rb_jr_6.Checked Then
                    rb_jr_6.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_6.BackColor = Color.Transparent
                End If
                If rb_jr_7.Checked Then
                    rb_jr_7.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_7.BackColor = Color.Transparent
                End If
                If rb_jr_8.Checked Then
                    rb_jr_8.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_8.BackColor = Color.Transparent
                End If
                If rb_jr_9.Checked Then
                    rb_jr_9.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jr_9.BackColor = Color.Transparent
                End If
            Case 2
                ' All three Ja rows are painted here together. When AzzeraRbJa unchecks buttons in
                ' other rows, their old tint is cleared the next time this case runs.
                If rb_ja_1_1.Checked Then
                    rb_ja_1_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_1_1.BackColor = Color.Transparent
                End If
                If rb_ja_1_2.Checked Then
                    rb_ja_1_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_1_2.BackColor = Color.Transparent
                End If
                If rb_ja_1_3.Checked Then
                    rb_ja_1_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_1_3.BackColor = Color.Transparent
                End If
                If rb_ja_1_4.Checked Then
                    rb_ja_1_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_1_4.BackColor = Color.Transparent
                End If
                If rb_ja_1_5.Checked Then
                    rb_ja_1_5.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_1_5.BackColor = Color.Transparent
                End If
                If rb_ja_2_1.Checked Then
                    rb_ja_2_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_2_1.BackColor = Color.Transparent
                End If
                If rb_ja_2_2.Checked Then
                    rb_ja_2_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_2_2.BackColor = Color.Transparent
                End If
                If rb_ja_2_3.Checked Then
                    rb_ja_2_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_2_3.BackColor = Color.Transparent
                End If
                If rb_ja_2_4.Checked Then
                    rb_ja_2_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_2_4.BackColor = Color.Transparent
                End If
                If rb_ja_3_1.Checked Then
                    rb_ja_3_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_1.BackColor = Color.Transparent
                End If
                If rb_ja_3_2.Checked Then
                    rb_ja_3_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_2.BackColor = Color.Transparent
                End If
                If rb_ja_3_3.Checked Then
                    rb_ja_3_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_3.BackColor = Color.Transparent
                End If
                If rb_ja_3_4.Checked Then
                    rb_ja_3_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_4.BackColor = Color.Transparent
                End If
                If rb_ja_3_5.Checked Then
                    rb_ja_3_5.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_5.BackColor = Color.Transparent
                End If
                If rb_ja_3_6.Checked Then
                    rb_ja_3_6.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_6.BackColor = Color.Transparent
                End If
                If rb_ja_3_7.Checked Then
                    rb_ja_3_7.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_7.BackColor = Color.Transparent
                End If
                If rb_ja_3_8.Checked Then
                    rb_ja_3_8.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_ja_3_8.BackColor = Color.Transparent
                End If
            Case 3
                ' The Jw buttons share case 3 with the ten A6 buttons below, so a change in either
                ' set repaints both.
                If rb_jw_1.Checked Then
                    rb_jw_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jw_1.BackColor = Color.Transparent
                End If
                If rb_jw_2.Checked Then
                    rb_jw_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jw_2.BackColor = Color.Transparent
                End If
                If rb_jw_3.Checked Then
                    rb_jw_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jw_3.BackColor = Color.Transparent
                End If
                If rb_jw_4.Checked Then
                    rb_jw_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jw_4.BackColor = Color.Transparent
                End If
                If rb_jw_5.Checked Then
                    rb_jw_5.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jw_5.BackColor = Color.Transparent
                End If
                If rb_jw_6.Checked Then
                    rb_jw_6.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_jw_6.BackColor = Color.Transparent
                End If
                ' The A6 buttons are painted in two rows of five. CalcolaN does not read them;
                ' their handlers only drive this repaint.
                If rb_A6_1_1.Checked Then
                    rb_A6_1_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_1_1.BackColor = Color.Transparent
                End If
                If rb_A6_1_2.Checked Then
                    rb_A6_1_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_1_2.BackColor = Color.Transparent
                End If
                If rb_A6_1_3.Checked Then
                    rb_A6_1_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_1_3.BackColor = Color.Transparent
                End If
                If rb_A6_1_4.Checked Then
                    rb_A6_1_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_1_4.BackColor = Color.Transparent
                End If
                If rb_A6_1_5.Checked Then
                    rb_A6_1_5.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_1_5.BackColor = Color.Transparent
                End If
                If rb_A6_2_1.Checked Then
                    rb_A6_2_1.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_2_1.BackColor = Color.Transparent
                End If
                If rb_A6_2_2.Checked Then
                    rb_A6_2_2.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_2_2.BackColor = Color.Transparent
                End If
                If rb_A6_2_3.Checked Then
                    rb_A6_2_3.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_2_3.BackColor = Color.Transparent
                End If
                If rb_A6_2_4.Checked Then
                    rb_A6_2_4.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_2_4.BackColor = Color.Transparent
                End If
                If rb_A6_2_5.Checked Then
                    rb_A6_2_5.BackColor = Color.FromArgb(80, 50, 50, 255)
                Else
                    rb_A6_2_5.BackColor = Color.Transparent
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Unchecks every Ja button outside row tb and leaves row tb as it is. Any other tb value
    ''' matches no Case and clears nothing. Setting Checked to False raises CheckedChanged on each
    ''' cleared button, but those handlers skip this method because their button is no longer
    ''' checked, so the calls do not loop.
    ''' </summary>
    Public Sub AzzeraRbJa(ByVal tb As Integer)
        Select Case tb
            ' Row 1 was chosen, so the 4 buttons of row 2 and the 8 of row 3 are cleared.
            Case 1
                rb_ja_2_1.Checked = False
                rb_ja_2_2.Checked = False
                rb_ja_2_3.Checked = False
                rb_ja_2_4.Checked = False

                rb_ja_3_1.Checked = False
                rb_ja_3_2.Checked = False
                rb_ja_3_3.Checked = False
                rb_ja_3_4.Checked = False
                rb_ja_3_5.Checked = False
                rb_ja_3_6.Checked = False
                rb_ja_3_7.Checked = False
                rb_ja_3_8.Checked = False
            ' Row 2 was chosen, so the 5 buttons of row 1 and the 8 of row 3 are cleared.
            Case 2
                rb_ja_1_1.Checked = False
                rb_ja_1_2.Checked = False
                rb_ja_1_3.Checked = False
                rb_ja_1_4.Checked = False
                rb_ja_1_5.Checked = False

                rb_ja_3_1.Checked = False
                rb_ja_3_2.Checked = False
                rb_ja_3_3.Checked = False
                rb_ja_3_4.Checked = False
                rb_ja_3_5.Checked = False
                rb_ja_3_6.Checked = False
                rb_ja_3_7.Checked = False
                rb_ja_3_8.Checked = False
            ' Row 3 was chosen, so the 5 buttons of row 1 and the 4 of row 2 are cleared.
            Case 3
                rb_ja_1_1.Checked = False
                rb_ja_1_2.Checked = False
                rb_ja_1_3.Checked = False
                rb_ja_1_4.Checked = False
                rb_ja_1_5.Checked = False

                rb_ja_2_1.Checked = False
                rb_ja_2_2.Checked = False
                rb_ja_2_3.Checked = False
                rb_ja_2_4.Checked = False
        End Select

    End Sub

    ''' <summary>
    ''' The nine Jn handlers and the nine Jr handlers all do the same thing: they repaint block 1.
    ''' They do this both when a button becomes checked and when it becomes unchecked.
    ''' </summary>
    Private Sub rb_jn_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_1.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_2.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_3.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_4.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_5.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_6.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_7.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_8.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jn_9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jn_9.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_1.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_2.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_3.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_4.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_5.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_6.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_7.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_8.CheckedChanged
        ColoreRB(1)
    End Sub
    Private Sub rb_jr_9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jr_9.CheckedChanged
        ColoreRB(1)
    End Sub

    ''' <summary>
    ''' A Ja handler clears the other rows only when its own button has just been checked. It then
    ''' always repaints block 2, so the buttons that AzzeraRbJa unchecked lose their tint.
    ''' </summary>
    Private Sub rb_ja_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_1_1.CheckedChanged
        If rb_ja_1_1.Checked = True Then AzzeraRbJa(1)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_1_2.CheckedChanged
        If rb_ja_1_2.Checked = True Then AzzeraRbJa(1)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_1_3.CheckedChanged
        If rb_ja_1_3.Checked = True Then AzzeraRbJa(1)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_1_4.CheckedChanged
        If rb_ja_1_4.Checked = True Then AzzeraRbJa(1)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_1_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_1_5.CheckedChanged
        If rb_ja_1_5.Checked = True Then AzzeraRbJa(1)
        ColoreRB(2)
    End Sub

    ''' <summary>
    ''' Row 2 handlers pass 2, which clears rows 1 and 3.
    ''' </summary>
    Private Sub rb_ja_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_2_1.CheckedChanged
        If rb_ja_2_1.Checked = True Then AzzeraRbJa(2)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_2_2.CheckedChanged
        If rb_ja_2_2.Checked = True Then AzzeraRbJa(2)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_2_3.CheckedChanged
        If rb_ja_2_3.Checked = True Then AzzeraRbJa(2)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_2_4.CheckedChanged
        If rb_ja_2_4.Checked = True Then AzzeraRbJa(2)
        ColoreRB(2)
    End Sub

    ''' <summary>
    ''' Row 3 handlers pass 3, which clears rows 1 and 2. This keeps at most one checked Ja button
    ''' across the rows as long as only one is checked within each row.
    ''' </summary>
    Private Sub rb_ja_3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_1.CheckedChanged
        If rb_ja_3_1.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_2.CheckedChanged
        If rb_ja_3_2.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_3.CheckedChanged
        If rb_ja_3_3.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_4.CheckedChanged
        If rb_ja_3_4.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_3_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_5.CheckedChanged
        If rb_ja_3_5.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_3_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_6.CheckedChanged
        If rb_ja_3_6.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_3_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_7.CheckedChanged
        If rb_ja_3_7.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub
    Private Sub rb_ja_3_8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_ja_3_8.CheckedChanged
        If rb_ja_3_8.Checked = True Then AzzeraRbJa(3)
        ColoreRB(2)
    End Sub

    ''' <summary>
    ''' The six Jw handlers only repaint block 3. They do not change other buttons.
    ''' </summary>
    Private Sub rb_jw_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jw_1.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_jw_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jw_2.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_jw_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jw_3.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_jw_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jw_4.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_jw_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jw_5.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_jw_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jw_6.CheckedChanged
        ColoreRB(3)
    End Sub

    ''' <summary>
    ''' The A6 handlers come in pairs, one for each row at the same position, and all of them only
    ''' repaint block 3.
    ''' </summary>
    Private Sub rb_A6_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_1.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_A6_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_1.CheckedChanged
        ColoreRB(3)
    End Sub

    Private Sub rb_A6_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_2.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_A6_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_2.CheckedChanged
        ColoreRB(3)
    End Sub

    Private Sub rb_A6_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_3.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_A6_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_3.CheckedChanged
        ColoreRB(3)
    End Sub

    Private Sub rb_A6_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_4.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_A6_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_4.CheckedChanged
        ColoreRB(3)
    End Sub

    Private Sub rb_A6_1_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_5.CheckedChanged
        ColoreRB(3)
    End Sub
    Private Sub rb_A6_2_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_5.CheckedChanged
        ColoreRB(3)
    End Sub

    ''' <summary>
    ''' Valore del parametro scelto fra i tasti di opzione rb, dalla tabella di Barton: il primo
    ''' tasto selezionato dà il suo valore, 0 se nessuno lo è.
    ''' </summary>
    Private Shared Function ValoreScelto(ByVal rb() As RadioButton, ByVal v() As Double) As Double
        ' rb and v are parallel arrays, so the value for button i is v(i). If v is shorter than rb
        ' and a button past the end of v is checked, the lookup raises an out-of-range error.
        For i As Integer = 0 To rb.Length - 1
            ' The scan stops at the first checked button in array order. If two are checked, the
            ' one listed earlier wins.
            If rb(i).Checked Then Return v(i)
        Next i
        ' An empty rb array, or a block with nothing checked, gives 0. CalcolaN relies on this
        ' value to spot a missing Jn or Ja choice.
        Return 0
    End Function

    ''' <summary>
    ''' Indice N = (RQD / Jn) * (Jr / Ja) * Jw, l'indice Q di Barton senza il fattore SRF, con i
    ''' valori di Jn, Jr, Ja e Jw della tabella di Barton nell'ordine delle scelte.
    ''' </summary>
    Friend Function CalcolaN() As Double
        ' The position of each button in this list sets its value. For example, rb_jn_1 gives 0.75
        ' and rb_jn_9 gives 20, so reordering either array changes the mapping.
        Dim jn As Double = ValoreScelto({rb_jn_1, rb_jn_2, rb_jn_3, rb_jn_4, rb_jn_5, rb_jn_6, rb_jn_7, rb_jn_8, rb_jn_9}, _
                                        {0.75, 2, 3, 4, 6, 9, 12, 15, 20})
        ' Some Jr values repeat: the 4th and 5th buttons both give 1.5, and the 6th, 8th and 9th
        ' all give 1. Different choices can therefore produce the same N.
        Dim jr As Double = ValoreScelto({rb_jr_1, rb_jr_2, rb_jr_3, rb_jr_4, rb_jr_5, rb_jr_6, rb_jr_7, rb_jr_8, rb_jr_9}, _
                                        {4, 3, 2, 1.5, 1.5, 1, 0.5, 1, 1})
        ' Ja: pareti a contatto, contatto prima di 10 cm di scorrimento, nessun contatto (gli
        ' intervalli 8-12 e 13-20 della tabella danno le scelte ai loro estremi).
        Dim ja As Double = ValoreScelto({rb_ja_1_1, rb_ja_1_2, rb_ja_1_3, rb_ja_1_4, rb_ja_1_5, rb_ja_2_1, rb_ja_2_2, rb_ja_2_3, rb_ja_2_4, _
                                         rb_ja_3_1, rb_ja_3_2, rb_ja_3_3, rb_ja_3_4, rb_ja_3_5, rb_ja_3_6, rb_ja_3_7, rb_ja_3_8}, _
                                        {0.75, 1, 2, 3, 4, 4, 6, 8, 12, 6, 8, 8, 12, 5, 10, 13, 20})
        ' Jw values fall from 1 to 0.1 along the list. Because Jw multiplies the product, choosing
        ' rb_jw_6 instead of rb_jw_1 cuts N to a tenth.
        Dim jw As Double = ValoreScelto({rb_jw_1, rb_jw_2, rb_jw_3, rb_jw_4, rb_jw_5, rb_jw_6}, {1, 0.66, 0.5, 0.33, 0.2, 0.1})
        ' Every value in the Jn and Ja lists is positive, so 0 here can only mean that no button
        ' was checked in that block. Returning early avoids a division by zero. A missing Jr or Jw
        ' choice is not tested; it gives 0 from ValoreScelto and so makes the product 0. A caller
        ' cannot tell these results apart from a genuine N of 0, such as an RQD of 0.
        If jn <= 0 OrElse ja <= 0 Then Return 0
        ' With the reset values (RQD 70, rb_jn_1 = 0.75, rb_jr_1 = 4, rb_ja_1_1 = 0.75, rb_jw_1 =
        ' 1), the result is (70 / 0.75) * (4 / 0.75) * 1 = 93.333 * 5.333 ≈ 497.778.
        Return (ctr_a2_rqd.NumValore / jn) * (jr / ja) * jw
    End Function

    Private Sub bt_elabora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elabora.Click
        ' In demo mode the form warns and then closes itself. Exit Sub ensures CalcolaN is never
        ' reached, even though Close has already been called.
        If g_dp.DemoAttiva Then
            MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        ' The N3 format gives three decimals with group separators in the current culture. With
        ' the reset values this shows 497.778, written with the local decimal mark.
        MessageBox.Show(String.Format("N = {0:N3}", CalcolaN()), "N Calcolato", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>Riporta tutte le scelte e i valori a quelli iniziali della finestra.</summary>
    Private Sub bt_azzera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_azzera.Click
        ' These numbers, together with the first button of each block, are the starting state
        ' restored here.
        ctr_a2_rqd.NumValore = 70.0
        ctr_a1_Is.NumValore = 5.0
        ctr_a1_r.NumValore = 1.0
        ' Setting Checked to True raises each button's CheckedChanged handler. The tints are
        ' therefore repainted as a side effect, and checking rb_ja_1_1 runs AzzeraRbJa(1), which
        ' clears any Ja choice left in rows 2 and 3.
        rb_A1_K.Checked = True
        rb_A6_1_1.Checked = True
        rb_jn_1.Checked = True
        rb_jr_1.Checked = True
        rb_ja_1_1.Checked = True
        rb_jw_1.Checked = True
    End Sub

    ''' <summary>
    ''' Closes the form without computing N or resetting any choice.
    ''' </summary>
    Private Sub bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_annulla.Click

        Me.Close()
    End Sub
End Class
