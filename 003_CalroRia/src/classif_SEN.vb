' A form where the user enters rock-mass parameters, gets a rating (shown as RMRc) with a class,
' and sees a cohesion and friction angle derived from it. Data is kept in the shared sen_ values,
' not in the form's own fields. AssegnaValori copies the controls into those values and turns each
' input into a score. bt_elabora_Click then combines the scores, and Load uses RiAssegnaValori to
' put the last saved inputs back once sen_compilato is set. Every CheckedChanged handler that is
' wired up calls either ColoriRb, which highlights the checked option, or AggiornaRbA1, which
' switches between the two strength inputs.
Imports MideVan.WGui

''' <summary>
''' The A4, A5 and A6 groups are radio-button choices that each map to a fixed integer score. A1, A2
''' and A3 are numeric inputs read through the NumValore property of the ctr_ controls.
''' </summary>
Public Class classif_SEN

    ''' <summary>
    ''' Restores the inputs only after a calculation has run at least once, because bt_elabora_Click
    ''' is the only place in this class that sets sen_compilato. Before that, the controls keep
    ''' their designer defaults.
    ''' </summary>
    Private Sub classif_SEN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If sen_compilato = True Then
            RiAssegnaValori()
        End If

    End Sub

    ''' <summary>
    ''' Turns the stored sen_ scores back into control states, the reverse of AssegnaValori. The
    ''' radio choices are matched by score value, so a stored value that matches no Case leaves that
    ''' group as it was.
    ''' </summary>
    Sub RiAssegnaValori()

        ' Setting either A1 button raises its CheckedChanged event, which runs AggiornaRbA1. Only
        ' the value for the chosen method is written back, so the other input keeps whatever it
        ' held.
        If sen_A1_K_ok = True Then
            rb_A1_K.Checked = True
            ctr_a1_Is.NumValore = sen_A1_Is
        Else
            rb_A1_R.Checked = True
            ctr_a1_r.NumValore = sen_A1_R
        End If

        ctr_a2_rqd.NumValore = sen_A2_rqd

        ctr_a3_s.NumValore = sen_A3_s


        ' Scores that are not listed here, for example 3 for this group, match no Case and check
        ' nothing.
        Select Case sen_A4_1
            Case 6
                rb_A4_1_1.Checked = True
            Case 4
                rb_A4_1_2.Checked = True
            Case 2
                rb_A4_1_3.Checked = True
            Case 1
                rb_A4_1_4.Checked = True
            Case 0
                rb_A4_1_5.Checked = True
        End Select

        Select Case sen_A4_2
            Case 6
                rb_A4_2_1.Checked = True
            Case 5
                rb_A4_2_2.Checked = True
            Case 4
                rb_A4_2_3.Checked = True
            Case 1
                rb_A4_2_4.Checked = True
            Case 0
                rb_A4_2_5.Checked = True
        End Select

        Select Case sen_A4_3
            Case 6
                rb_A4_3_1.Checked = True
            Case 5
                rb_A4_3_2.Checked = True
            Case 4
                rb_A4_3_3.Checked = True
            Case 1
                rb_A4_3_4.Checked = True
            Case 0
                rb_A4_3_5.Checked = True
        End Select

        Select Case sen_A4_4
            Case 6
                rb_A4_4_1.Checked = True
            Case 5
                rb_A4_4_2.Checked = True
            Case 3
                rb_A4_4_3.Checked = True
            Case 1
                rb_A4_4_4.Checked = True
            Case 0
                rb_A4_4_5.Checked = True
        End Select

        Select Case sen_A4_5
            Case 6
                rb_A4_5_1.Checked = True
            Case 4
                rb_A4_5_2.Checked = True
            Case 2
                ' Two A4_5 options share the score 2, so the saved text decides between them. Any
                ' text other than this exact string selects rb_A4_5_4. The comparison must stay
                ' identical to the literal assigned in AssegnaValori.
                If sen_A4_5_txt = "- riempimento > 5 mm, compatto" Then
                    rb_A4_5_3.Checked = True
                Else
                    rb_A4_5_4.Checked = True
                End If
            Case 0
                rb_A4_5_5.Checked = True
        End Select

        Select Case sen_A5

            Case 15
                rb_A5_1.Checked = True
            Case 10
                rb_A5_2.Checked = True
            Case 7
                rb_A5_3.Checked = True
            Case 4
                rb_A5_4.Checked = True
            Case 0
                rb_A5_5.Checked = True
        End Select

        ' Scores 0 and -2 occur in both the tunnel (gallerie) list and the foundation (fondazioni)
        ' list, so the saved text picks the list. Scores -5, -10 and -12 exist only for tunnels,
        ' and -7, -15 and -25 only for foundations, so those cases need no text check.
        Select Case sen_A6
            Case 0
                ' Any text other than this exact tunnel string falls through to the foundation
                ' button with the same score.
                If sen_A6_txt = "- applicazione = gallerie, molto favorevole" Then
                    rb_A6_1_1.Checked = True
                Else
                    rb_A6_2_1.Checked = True
                End If

            Case -2

                If sen_A6_txt = "- applicazione = gallerie, favorevole" Then
                    rb_A6_1_2.Checked = True
                Else
                    rb_A6_2_2.Checked = True
                End If

            Case -5
                rb_A6_1_3.Checked = True
            Case -10
                rb_A6_1_4.Checked = True
            Case -12
                rb_A6_1_5.Checked = True
            Case -7
                rb_A6_2_3.Checked = True
            Case -15
                rb_A6_2_4.Checked = True
            Case -25
                rb_A6_2_5.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' Repaints every option in the A4, A5 and A6 groups, not just the sender. A single
    ''' CheckedChanged then clears the highlight from the button that was unchecked and sets it on
    ''' the one that was checked, whichever of them raised the event.
    ''' </summary>
    Sub ColoriRb()

        If rb_A4_1_1.Checked = True Then
            ' Color.FromArgb takes alpha first, so this is a blue at alpha 80 out of 255 that lets
            ' the form background show through. The same colour is repeated for every option, so
            ' changing it means editing each block.
            rb_A4_1_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_1_1.BackColor = Color.Transparent
        End If

        If rb_A4_1_2.Checked = True Then
            rb_A4_1_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_1_2.BackColor = Color.Transparent
        End If

        If rb_A4_1_3.Checked = True Then
            rb_A4_1_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_1_3.BackColor = Color.Transparent
        End If

        If rb_A4_1_4.Checked = True Then
            rb_A4_1_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_1_4.BackColor = Color.Transparent
        End If

        If rb_A4_1_5.Checked = True Then
            rb_A4_1_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_1_5.BackColor = Color.Transparent
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If rb_A4_2_1.Checked = True Then
            rb_A4_2_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_2_1.BackColor = Color.Transparent
        End If

        If rb_A4_2_2.Checked = True Then
            rb_A4_2_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_2_2.BackColor = Color.Transparent
        End If

        If rb_A4_2_3.Checked = True Then
            rb_A4_2_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_2_3.BackColor = Color.Transparent
        End If

        If rb_A4_2_4.Checked = True Then
            rb_A4_2_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_2_4.BackColor = Color.Transparent
        End If
        If rb_A4_2_5.Checked = True Then
            rb_A4_2_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_2_5.BackColor = Color.Transparent
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''
        If rb_A4_3_1.Checked = True Then
            rb_A4_3_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_3_1.BackColor = Color.Transparent
        End If

        If rb_A4_3_2.Checked = True Then
            rb_A4_3_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_3_2.BackColor = Color.Transparent
        End If

        If rb_A4_3_3.Checked = True Then
            rb_A4_3_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_3_3.BackColor = Color.Transparent
        End If

        If rb_A4_3_4.Checked = True Then
            rb_A4_3_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_3_4.BackColor = Color.Transparent
        End If

        If rb_A4_3_5.Checked = True Then
            rb_A4_3_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_3_5.BackColor = Color.Transparent
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If rb_A4_4_1.Checked = True Then
            rb_A4_4_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_4_1.BackColor = Color.Transparent
        End If

        If rb_A4_4_2.Checked = True Then
            rb_A4_4_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_4_2.BackColor = Color.Transparent
        End If

        If rb_A4_4_3.Checked = True Then
            rb_A4_4_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_4_3.BackColor = Color.Transparent
        End If

        If rb_A4_4_4.Checked = True Then
            rb_A4_4_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_4_4.BackColor = Color.Transparent
        End If
        If rb_A4_4_5.Checked = True Then
            rb_A4_4_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_4_5.BackColor = Color.Transparent
        End If
        ''''''''''''''''''''''''''''''''''''''''''
        If rb_A4_5_1.Checked = True Then
            rb_A4_5_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_5_1.BackColor = Color.Transparent
        End If

        If rb_A4_5_2.Checked = True Then
            rb_A4_5_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_5_2.BackColor = Color.Transparent
        End If

        If rb_A4_5_3.Checked = True Then
            rb_A4_5_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_5_3.BackColor = Color.Transparent
        End If

        If rb_A4_5_4.Checked = True Then
            rb_A4_5_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_5_4.BackColor = Color.Transparent
        End If
        If rb_A4_5_5.Checked = True Then
            rb_A4_5_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A4_5_5.BackColor = Color.Transparent
        End If

        If rb_A5_1.Checked = True Then
            rb_A5_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A5_1.BackColor = Color.Transparent
        End If

        If rb_A5_2.Checked = True Then
            rb_A5_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A5_2.BackColor = Color.Transparent
        End If

        If rb_A5_3.Checked = True Then
            rb_A5_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A5_3.BackColor = Color.Transparent
        End If

        If rb_A5_4.Checked = True Then
            rb_A5_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A5_4.BackColor = Color.Transparent
        End If
        If rb_A5_5.Checked = True Then
            rb_A5_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A5_5.BackColor = Color.Transparent
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If rb_A6_1_1.Checked = True Then
            rb_A6_1_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_1_1.BackColor = Color.Transparent
        End If

        If rb_A6_1_2.Checked = True Then
            rb_A6_1_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_1_2.BackColor = Color.Transparent
        End If

        If rb_A6_1_3.Checked = True Then
            rb_A6_1_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_1_3.BackColor = Color.Transparent
        End If

        If rb_A6_1_4.Checked = True Then
            rb_A6_1_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_1_4.BackColor = Color.Transparent
        End If

        If rb_A6_1_5.Checked = True Then
            rb_A6_1_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_1_5.BackColor = Color.Transparent
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If rb_A6_2_1.Checked = True Then
            rb_A6_2_1.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_2_1.BackColor = Color.Transparent
        End If

        If rb_A6_2_2.Checked = True Then
            rb_A6_2_2.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_2_2.BackColor = Color.Transparent
        End If

        If rb_A6_2_3.Checked = True Then
            rb_A6_2_3.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_2_3.BackColor = Color.Transparent
        End If

        If rb_A6_2_4.Checked = True Then
            rb_A6_2_4.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_2_4.BackColor = Color.Transparent
        End If

        If rb_A6_2_5.Checked = True Then
            rb_A6_2_5.BackColor = Color.FromArgb(80, 50, 50, 255)
        Else
            rb_A6_2_5.BackColor = Color.Transparent
        End If
    End Sub


    Private Sub rb_A1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()

    End Sub

    Private Sub rb_A2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A3_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A3_6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    Private Sub rb_A3_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ColoriRb()
    End Sub

    ''' <summary>
    ''' The handlers from here on are bound with Handles. Each one only calls ColoriRb, so the
    ''' highlight follows the selection both when the user clicks and when RiAssegnaValori sets
    ''' Checked in code.
    ''' </summary>
    Private Sub rb_A4_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_1_1.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_1_2.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A4_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_1_3.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_1_4.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_1_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_1_5.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_2_1.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_2_2.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_2_3.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_2_4.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_2_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_2_5.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_3_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_3_1.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_3_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_3_2.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_3_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_3_3.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_3_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_3_4.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_3_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_3_5.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_4_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_4_1.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_4_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_4_2.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_4_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_4_3.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_4_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_4_4.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_4_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_4_5.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_5_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_5_1.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_5_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_5_2.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A4_5_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_5_3.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_5_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_5_4.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A4_5_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A4_5_5.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A5_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A5_1.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A5_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A5_2.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A5_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A5_3.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A5_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A5_4.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A5_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A5_5.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A6_1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_1.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A6_1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_2.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A6_1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_3.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A6_1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_4.CheckedChanged

        ColoriRb()
    End Sub
    Private Sub rb_A6_1_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_1_5.CheckedChanged

        ColoriRb()
    End Sub

    Private Sub rb_A6_2_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_1.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A6_2_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_2.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A6_2_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_3.CheckedChanged

        ColoriRb()

    End Sub

    Private Sub rb_A6_2_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_4.CheckedChanged

        ColoriRb()

    End Sub
    Private Sub rb_A6_2_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A6_2_5.CheckedChanged

        ColoriRb()

    End Sub


    ''' <summary>
    ''' Closes without calling AssegnaValori, so edits made in this session are dropped and the sen_
    ''' values keep their earlier contents.
    ''' </summary>
    Private Sub bt_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_annulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both A1 buttons call the same routine. Switching method raises CheckedChanged on the button
    ''' being cleared and on the one being set, and either call leaves the same final state.
    ''' </summary>
    Private Sub rb_A1_K_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A1_K.CheckedChanged
        AggiornaRbA1()
    End Sub

    Private Sub rb_A1_R_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_A1_R.CheckedChanged
        AggiornaRbA1()
    End Sub

    ''' <summary>
    ''' Only one A1 input is editable at a time, and it matches whichever A1 branch AssegnaValori
    ''' will read. rb_A1_K decides between the two, so rb_A1_R being unchecked while rb_A1_K is also
    ''' unchecked still enables the R side.
    ''' </summary>
    Sub AggiornaRbA1()
        If rb_A1_K.Checked = True Then

            p_a1_k.Enabled = True
            p_a1_r.Enabled = False

            ctr_a1_r.Enabled = False
            ctr_a1_Is.Enabled = True

        Else

            p_a1_r.Enabled = True
            p_a1_k.Enabled = False

            ctr_a1_r.Enabled = True
            ctr_a1_Is.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Runs the calculation. It stores the inputs, computes sen_calcolato from the scores, picks a
    ''' class band, derives cohesion and friction angle strings, shows them, and closes with
    ''' DialogResult.OK so the caller can tell a calculation happened.
    ''' </summary>
    Private Sub bt_elabora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_elabora.Click

        ' In demo mode the form closes before sen_compilato or any sen_ value is touched, so
        ' nothing entered here is kept.
        If g_dp.DemoAttiva Then
            MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        ' Set before the values are stored, so the next Load restores them through
        ' RiAssegnaValori.
        sen_compilato = True


        ' Must run before the formula, because sen_A2, sen_A4, sen_A5, sen_A6, sen_A1_Su and
        ' sen_A3_s are filled by AssegnaValori from the current controls.
        AssegnaValori()

        ' Worked case: sen_A2 = 10.048, s = 0.5, Su = 64, sen_A4 = 24, sen_A5 = 10 and sen_A6 =
        ' -2. This gives 2.0096 - 4.5154 + 4.8 + 4.0026 + 34 + 10 - 2 = 48.297. The term -2.9 *
        ' Log10(1/sen_A4) equals +2.9 * Log10(sen_A4), so a higher joint score raises the rating.
        sen_calcolato = 0.2 * sen_A2 + 15 * Math.Log10(sen_A3_s) + 0.075 * sen_A1_Su - 2.9 * Math.Log10(1 / sen_A4) + 34 + sen_A5 + sen_A6


        ' Bands are tested from top to bottom. Is <= 20 also takes negative ratings, and a rating
        ' above 100 is reported as an error.
        Select Case sen_calcolato
            Case Is > 100
                sen_cls = "errore"
            Case Is > 80
                sen_cls = "- classe : I, molto buono"
            Case Is > 60
                sen_cls = "- classe : II, buono"
            Case Is > 40
                sen_cls = "- classe : III, mediocre"
            Case Is > 20
                sen_cls = "- classe : IV, scadente"
            Case Is <= 20
                sen_cls = "- classe : V, molto scadente"
            Case Else
                sen_cls = "errore"
        End Select

        ' Cohesion is linear in the rating and rounded to two decimals. The rating 48.297 gives
        ' 3.625 * 48.297 = 175.08 kPa. The string is built in every case, including when the class
        ' is "errore".
        sen_coe = "c = " & Math.Round(3.625 * sen_calcolato, 2).ToString & " kPa"

        ' Two formulas split at a rating of 20. A rating of 57.52 gives 25 * 1.5752 = 39.38
        ' degrees, while 15 would give 1.5 * 15 = 22.5.
        If sen_calcolato >= 20 Then

            sen_phi = "phi =" & Math.Round(25 * (1 + 0.01 * sen_calcolato), 2).ToString & " °"

        Else

            sen_phi = "phi =" & Math.Round(1.5 * sen_calcolato, 2).ToString & " °"

        End If

        ' The format placeholders are out of argument order on purpose. It prints the rating with
        ' two decimals, then the class text {3}, then cohesion {1} and phi {2}, for example "RMRc
        ' = 48.30 - classe : III, mediocre, c = 175.08 kPa, phi =37.07 °". N2 and ToString follow
        ' the current culture's decimal separator.
        MessageBox.Show(String.Format("RMRc = {0:N2} {3}, {1}, {2}", sen_calcolato, sen_coe, sen_phi, sen_cls), "RMRc Calcolato!", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' Setting DialogResult on a form shown with ShowDialog already hides it. Close is still
        ' called so the form also closes when shown modelessly.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies every input into the sen_ values and converts each one into its score, keeping the
    ''' chosen option text alongside the score so RiAssegnaValori can later tell apart options that
    ''' share a score. A group with no button checked leaves its previous sen_ value in place.
    ''' </summary>
    Sub AssegnaValori()

        Dim appo As Double

        ' The K path derives Su from a factor times sen_A1_Is, while the R path uses a straight
        ' line in sen_A1_R. Either way the result ends up in sen_A1_Su, which the rating formula
        ' reads.
        If rb_A1_K.Checked = True Then

            sen_A1_K_ok = True

            sen_A1_Is = ctr_a1_Is.NumValore

            appo = sen_A1_Is

            ' The bands are tested in order, so a shared edge goes to the earlier band. Is = 6
            ' satisfies the 3.5 to 6 test first and gets K = 16, not 20.
            If appo < 3.5 Then

                sen_A1_K = 14

            ElseIf appo >= 3.5 And appo <= 6 Then

                sen_A1_K = 16

            ElseIf appo >= 6 And appo <= 10 Then

                sen_A1_K = 20

            ElseIf appo > 10 Then

                sen_A1_K = 25

            End If

            ' Example: Is = 4 falls in the 3.5 to 6 band, so K = 16 and Su = 64.
            sen_A1_Su = sen_A1_K * sen_A1_Is

        Else

            sen_A1_K_ok = False

            sen_A1_R = ctr_a1_r.NumValore

            ' Example: R = 30 gives Su = 0.775 * 30 + 21.3 = 44.55.
            sen_A1_Su = 0.775 * sen_A1_R + 21.3

        End If

        appo = sen_A1_Su

        ' Piecewise straight lines turn Su into sen_A1, with the first matching band winning at
        ' shared edges. Su = 64 gives 0.0812 * 64 + 1.368 = 6.566, and Su = 44.55 just passes 44.5
        ' and gives 4.986. The rating in bt_elabora_Click reads sen_A1_Su rather than this score.
        If appo <= 44.5 Then

            sen_A1 = 0.0898876404494382 * sen_A1_Su + 1

        ElseIf appo >= 44.5 And appo <= 93.75 Then

            sen_A1 = 0.08121827411167512 * sen_A1_Su + 1.368

        ElseIf appo >= 93.75 And appo <= 140 Then

            sen_A1 = 0.08648648648648649 * sen_A1_Su + 2.919

        ElseIf appo >= 140 And appo <= 180 Then

            sen_A1 = 0.0375 * sen_A1_Su + 6.75

        ElseIf appo >= 180 And appo <= 240 Then

            sen_A1 = 0.025 * sen_A1_Su + 9

        ElseIf appo > 240 Then

            ' From 240 upward the score is held at 15 instead of continuing to rise.
            sen_A1 = 15

        End If

        sen_A2_rqd = ctr_a2_rqd.NumValore

        appo = sen_A2_rqd

        ' RQD is mapped by four straight segments. RQD = 50 lands in the 39 to 76.6 segment:
        ' 0.18617 * 50 + 0.739 = 10.048. A value of exactly 39 takes the earlier 26.5 to 39
        ' segment.
        If appo < 26.5 Then

            sen_A2 = 0.11278195488721804 * sen_A2_rqd + 3

        ElseIf appo >= 26.5 And appo <= 39 Then

            sen_A2 = 0.16129032258064516 * sen_A2_rqd + 1.71

        ElseIf appo >= 39 And appo <= 76.6 Then

            sen_A2 = 0.18617021276595744 * sen_A2_rqd + 0.739

        ElseIf appo > 76.6 Then

            sen_A2 = 0.2136752136752137 * sen_A2_rqd - 1.367

        End If

        sen_A3_s = ctr_a3_s.NumValore

        appo = sen_A3_s

        ' Spacing s becomes sen_A3 by straight segments, with the first band winning at shared
        ' edges. s = 0.5 gives 7.752 * 0.5 + 5.9 = 9.776. The rating formula uses Log10(sen_A3_s)
        ' itself, so s must stay above zero there.
        If appo < 0.2 Then

            sen_A3 = 15 * sen_A3_s + 5

        ElseIf appo >= 0.2 And appo <= 0.4 Then

            sen_A3 = 10 * sen_A3_s + 6

        ElseIf appo >= 0.4 And appo <= 0.66 Then

            sen_A3 = 7.752 * sen_A3_s + 5.9

        ElseIf appo >= 0.66 And appo <= 0.94 Then

            sen_A3 = 7.067 * sen_A3_s + 7.35

        ElseIf appo >= 0.94 And appo <= 1.6 Then

            sen_A3 = 6.07 * sen_A3_s + 8.288

        ElseIf appo >= 1.6 And appo <= 2 Then

            sen_A3 = 5 * sen_A3_s + 10

        ElseIf appo > 2 Then

            ' Spacings above 2 are held at 20.
            sen_A3 = 20

        End If

        ' Each A4 group is a set of independent If blocks. If more than one button in a group were
        ' checked, the later block would overwrite the earlier, so the order of these blocks
        ' decides the result.
        If rb_A4_1_1.Checked Then

            sen_A4_1 = 6
            sen_A4_1_txt = "- persistenza < 1 m"

        End If

        If rb_A4_1_2.Checked Then

            sen_A4_1 = 4
            sen_A4_1_txt = "- persistenza = 1 ~ 3 m"

        End If

        If rb_A4_1_3.Checked Then

            sen_A4_1 = 2
            sen_A4_1_txt = "- persistenza = 3 ~ 10 m"

        End If

        If rb_A4_1_4.Checked Then

            sen_A4_1 = 1
            sen_A4_1_txt = "- persistenza = 10 ~ 20 m"

        End If

        If rb_A4_1_5.Checked Then

            sen_A4_1 = 0
            sen_A4_1_txt = "- persistenza > 20 m"
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''

        If rb_A4_2_1.Checked Then

            sen_A4_2 = 6
            sen_A4_2_txt = "- apertura = completamente chiuso"
        End If

        If rb_A4_2_2.Checked Then

            sen_A4_2 = 5
            sen_A4_2_txt = "- apertura < 0.1 mm"
        End If

        If rb_A4_2_3.Checked Then

            sen_A4_2 = 4
            sen_A4_2_txt = "- apertura = 0.1 ~ 1 mm"
        End If

        If rb_A4_2_4.Checked Then

            sen_A4_2 = 1
            sen_A4_2_txt = "- apertura = 1 ~ 5 mm"
        End If

        If rb_A4_2_5.Checked Then

            sen_A4_2 = 0
            sen_A4_2_txt = "- apertura > 5 mm"
        End If

        '''''''''''''''''''''''''''''''

        If rb_A4_3_1.Checked Then

            sen_A4_3 = 6
            sen_A4_3_txt = "- rugosità = molto rugosa"
        End If

        If rb_A4_3_2.Checked Then

            sen_A4_3 = 5
            sen_A4_3_txt = "- rugosità = rugosa"
        End If

        If rb_A4_3_3.Checked Then

            sen_A4_3 = 4
            sen_A4_3_txt = "- rugosità = leggermente rugosa"
        End If

        If rb_A4_3_4.Checked Then

            sen_A4_3 = 1
            sen_A4_3_txt = "- rugosità = liscia"
        End If

        If rb_A4_3_5.Checked Then

            sen_A4_3 = 0
            sen_A4_3_txt = "- rugosità = levigata"
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If rb_A4_4_1.Checked Then

            sen_A4_4 = 6
            sen_A4_4_txt = "- alterazione = non alterate"
        End If

        If rb_A4_4_2.Checked Then

            sen_A4_4 = 5
            sen_A4_4_txt = "- alterazione = leggermente alterate"
        End If

        If rb_A4_4_3.Checked Then

            sen_A4_4 = 3
            sen_A4_4_txt = "- alterazione = mediamente alterate"
        End If

        If rb_A4_4_4.Checked Then

            sen_A4_4 = 1
            sen_A4_4_txt = "- alterazione = molto alterate"
        End If

        If rb_A4_4_5.Checked Then

            sen_A4_4 = 0
            sen_A4_4_txt = "- alterazione = decomposte"
        End If

        If rb_A4_5_1.Checked Then

            sen_A4_5 = 6
            sen_A4_5_txt = "- riempimento = assente"
        End If

        If rb_A4_5_2.Checked Then

            sen_A4_5 = 4
            sen_A4_5_txt = "- riempimento < 5 mm, compatto"

        End If

        ' Options 3 and 4 of this group both score 2. Only the text stored with the score tells
        ' them apart when the form is reopened.
        If rb_A4_5_3.Checked Then

            sen_A4_5 = 2
            sen_A4_5_txt = "- riempimento > 5 mm, compatto"
        End If

        If rb_A4_5_4.Checked Then

            sen_A4_5 = 2
            sen_A4_5_txt = "- riempimento < 5 mm, soffice"
        End If

        If rb_A4_5_5.Checked Then

            sen_A4_5 = 0
            sen_A4_5_txt = "- riempimento > 5 mm, soffice"
        End If

        ' The joint score is the sum of five sub-scores. With persistence 4, aperture 4, roughness
        ' 5, alteration 5 and filling 6, sen_A4 = 24, which feeds Log10(1/sen_A4) in the rating.
        sen_A4 = sen_A4_1 + sen_A4_2 + sen_A4_3 + sen_A4_4 + sen_A4_5

        '''''''''''''''''''''''''''''''''''''''''''''''''''

        If rb_A5_1.Checked Then

            ' Water inflow (venute d'acqua) maps to 15, 10, 7, 4 or 0 and is added to the rating
            ' unchanged.
            sen_A5 = 15
            sen_A5_txt = "- venute d'acqua = nessuna, asciutta"

        End If
        If rb_A5_2.Checked Then

            sen_A5 = 10
            sen_A5_txt = "- venute d'acqua < 10 l/min, umida"

        End If
        If rb_A5_3.Checked Then

            sen_A5 = 7
            sen_A5_txt = "- venute d'acqua = 10 ~ 25 l/min, bagnata"

        End If

        If rb_A5_4.Checked Then

            sen_A5 = 4
            sen_A5_txt = "- venute d'acqua = 25 ~ 125 l/min, deboli venute"

        End If

        If rb_A5_5.Checked Then

            sen_A5 = 0
            sen_A5_txt = "- venute d'acqua > 125 l/min, forti venute"

        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If rb_A6_1_1.Checked Then

            ' Tunnel options score 0, -2, -5, -10 and -12. The text string written here is what
            ' RiAssegnaValori compares against when two lists share a score.
            sen_A6 = 0
            sen_A6_txt = "- applicazione = gallerie, molto favorevole"

        End If
        If rb_A6_1_2.Checked Then

            sen_A6 = -2
            sen_A6_txt = "- applicazione = gallerie, favorevole"

        End If
        If rb_A6_1_3.Checked Then

            sen_A6 = -5
            sen_A6_txt = "- applicazione = gallerie, mediocre"

        End If
        If rb_A6_1_4.Checked Then

            sen_A6 = -10
            sen_A6_txt = "- applicazione = gallerie, sfavorevole"

        End If
        If rb_A6_1_5.Checked Then

            sen_A6 = -12
            sen_A6_txt = "- applicazione = gallerie, molto sfavorevole"

        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''
        If rb_A6_2_1.Checked Then

            ' The foundation blocks run after the tunnel blocks. If a button were checked in each
            ' list, the foundation score and text would be the ones kept.
            sen_A6 = 0
            sen_A6_txt = "- applicazione = fondazioni, molto favorevole"

        End If
        If rb_A6_2_2.Checked Then

            sen_A6 = -2
            sen_A6_txt = "- applicazione = fondazioni, favorevole"

        End If
        If rb_A6_2_3.Checked Then

            sen_A6 = -7
            sen_A6_txt = "- applicazione = fondazioni, mediocre"

        End If
        If rb_A6_2_4.Checked Then

            sen_A6 = -15
            sen_A6_txt = "- applicazione = fondazioni, sfavorevole"

        End If
        If rb_A6_2_5.Checked Then

            sen_A6 = -25
            sen_A6_txt = "- applicazione = fondazioni, molto sfavorevole"

        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''

    End Sub

    ''' <summary>
    ''' The constructor builds the designer controls before anything else touches them. Load and the
    ''' Handles-bound events all rely on those controls existing.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Must follow InitializeComponent, because it is passed the form whose controls that call
        ' creates, together with the value 96.
        MideVan.WGui.ScalaFontDpi(Me, 96)

        ' Aggiungere le istruzioni di inizializzazione dopo la chiamata InitializeComponent().

    End Sub


End Class
