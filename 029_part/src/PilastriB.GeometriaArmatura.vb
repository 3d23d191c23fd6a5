' Checks the description text, works out two ratios from the section and material data, and fills
' a list of options chosen by those ratios. Calcola_n and Calcola_omega each turn a raw ratio into
' a class value and store it in pilB_nutili or pilB_omegau. Carica_bmin_a picks one of twelve
' lists by those class values and restores the index last chosen for that pair. When the user
' picks an item, cb_bmin_a_SelectedIndexChanged reads the same two fields to decide which of the
' twelve index fields to update, so the list shown and the stored index stay paired only while
' those fields are unchanged. The two radio buttons set pilB_calcol to 1 or 2 and enable the
' matching group box. While b_eventoff is True, the text and list handlers do nothing.
Imports System.Math
Imports MideVan

Partial Public Class PilastriB
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni Generali"

#End Region
#Region "Sub Gestione Testi"
    ''' <summary>
    ''' Clears any earlier error first, so a valid entry removes the old message. Only non-empty
    ''' text reaches pilB_descri; on every failure path the previous description stays.
    ''' </summary>
    Private Sub txt_descri_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_descri.TextChanged
        ' Setting the text from code while b_eventoff is True is neither checked nor stored.
        If b_eventoff = True Then Exit Sub
        ' Visualizza errore su controllo
        Err_Prov.SetError(txt_descri, "")

        Dim Testo As String
        ' If reading the text throws, the exception message is shown on the control and the
        ' handler returns without saving.
        Try
            Testo = txt_descri.Text
        Catch ex As Exception
            Err_Prov.SetError(txt_descri, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try

        ' Empty text is flagged as missing and pilB_descri keeps its previous value.
        If Testo = "" Then
            Err_Prov.SetError(txt_descri, "Testo non inserito!")
            Exit Sub
        End If

        ' Salva parametro
        pilB_descri = Testo
    End Sub
#End Region
#Region "Calcolo del coefficiente di eccentricità 'n'"
    ''' <summary>
    ''' Computes the raw ratio n from pilB_nfuoco and the section capacity, using design steel
    ''' strength with factor 1.15 and design concrete strength. It rounds n up to the class 0.15,
    ''' 0.3, 0.5 or 0.7 and stores that class in pilB_nutili. It shows both values and returns the
    ''' raw n, not the class.
    ''' </summary>
    Function Calcola_n() As Double
        Dim pilB_fyk, pilB_fcd, pilB_fyd, n As Double
        pilB_fyk = NorNTC14gen08.BarFyk(pilB_acc_ec)
        pilB_fyd = NorNTC14gen08.BarFyd(pilB_fyk, 1.15)
        pilB_fcd = NorNTC14gen08.ClsFcd(NorNTC14gen08.ClsFck(pilB_cls_ec))
        ' Example: pilB_nfuoco = 210 with Ac*fcd + As*fyd = 1000 gives 210 / 700 = 0.30. A zero
        ' denominator gives Infinity or NaN, and both fall through to the Else branch, giving
        ' class 0.7.
        n = pilB_nfuoco / (0.7 * (pilB_cls_ac * pilB_fcd + pilB_acc_as * pilB_fyd))
        ' Upper bounds are inclusive: 0.30 gives 0.3, while 0.301 gives 0.5. Anything above 0.5,
        ' including NaN, gives 0.7.
        If n <= 0.15 Then
            pilB_nutili = 0.15
        ElseIf n <= 0.3 Then
            pilB_nutili = 0.3
        ElseIf n <= 0.5 Then
            pilB_nutili = 0.5
        Else
            pilB_nutili = 0.7
        End If
        ' The two-decimal format is for display only. pilB_nutili keeps the exact literal, which
        ' the equality tests in Carica_bmin_a and the selection handler rely on.
        txt_ncalcol.Text = String.Format("{0:N2}", n)
        txt_nutiliz.Text = String.Format("{0:N2}", pilB_nutili)
        Return n
    End Function
#End Region
#Region "Calcolo del tasso meccanico di armatura 'omega'"
    ''' <summary>
    ''' Computes the mechanical ratio omega = As*fyd / (Ac*fcd) from the same strengths as
    ''' Calcola_n. It rounds omega up to the class 0.1, 0.5 or 1, stores that class in pilB_omegau,
    ''' shows both values and returns the raw omega.
    ''' </summary>
    Function Calcola_omega() As Double
        Dim pilB_fyk, pilB_fcd, pilB_fyd, omega, b, d As Double
        pilB_fyk = NorNTC14gen08.BarFyk(pilB_acc_ec)
        pilB_fyd = NorNTC14gen08.BarFyd(pilB_fyk, 1.15)
        pilB_fcd = NorNTC14gen08.ClsFcd(NorNTC14gen08.ClsFck(pilB_cls_ec))
        b = pilB_cls_ac
        d = pilB_acc_as
        ' Example: As*fyd = 300 with Ac*fcd = 1000 gives 0.3, which is in class 0.5. If Ac is
        ' zero, the result is Infinity or NaN, which lands in class 1.
        omega = (d * pilB_fyd) / (b * pilB_fcd)
        If omega <= 0.1 Then
            pilB_omegau = 0.1
        ElseIf omega <= 0.5 Then
            pilB_omegau = 0.5
        Else
            pilB_omegau = 1
        End If
        txt_omega_calc.Text = String.Format("{0:N3}", omega)
        ' The class is shown with one decimal, so 1 appears as 1.0.
        txt_omega_util.Text = String.Format("{0:N1}", pilB_omegau)
        Return omega
    End Function
#End Region
#Region "Sub selezione Calcolo di Resistenza o Dimensioni"
    ''' <summary>
    ''' CheckedChanged also fires when the button is cleared, so only the checked state acts. This
    ''' handler has no b_eventoff guard and also runs when Checked is set from code.
    ''' </summary>
    Private Sub rb_calcola_resist_CheckedChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles rb_calcola_resist.CheckedChanged

        If rb_calcola_resist.Checked = True Then
            ' pilB_calcol = 1 selects the strength calculation and enables only its group box.
            pilB_calcol = 1
            gb_calcola_resist.Enabled = True
            gb_calcola_dimensioni.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the handler above: pilB_calcol = 2 and the other group box is enabled.
    ''' </summary>
    Private Sub rb_calcola_dimensioni_CheckedChanged(ByVal sender As Object, _
   ByVal e As System.EventArgs) Handles rb_calcola_dimensioni.CheckedChanged

        If rb_calcola_dimensioni.Checked = True Then
            pilB_calcol = 2
            gb_calcola_resist.Enabled = False
            gb_calcola_dimensioni.Enabled = True
        End If

    End Sub
#End Region
#Region "Sub Caricamento per Calcolo di Geometria e Armatura"
    ''' <summary>
    ''' Expects n and omega to be exactly one of the class values set by Calcola_n and
    ''' Calcola_omega. Any other pair, such as a raw ratio, matches no branch and leaves the list
    ''' empty. Each stored index must be -1 or less than the number of items its list loads, or
    ''' setting SelectedIndex throws.
    ''' </summary>
    Sub Carica_bmin_a(ByVal n As Double, ByVal omega As Double)
        ' Clearing first means a pair that matches no branch never shows a previous list.
        cb_bmin_a.Items.Clear()
        ' Exact Double equality works here only because the class values are assigned from these
        ' same literals.
        If n = 0.15 Then


            ' Each branch loads its list inside BeginUpdate/EndUpdate, then restores the index
            ' saved for that pair. Setting SelectedIndex raises SelectedIndexChanged, which writes
            ' the same index back and clears txt_rminuti unless b_eventoff is True.
            If omega = 0.1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("150/30")
                cb_bmin_a.Items.Add("200/25")
                cb_bmin_a.Items.Add("200/40")
                cb_bmin_a.Items.Add("250/25")
                cb_bmin_a.Items.Add("250/50")
                cb_bmin_a.Items.Add("350/25")
                cb_bmin_a.Items.Add("400/50")
                cb_bmin_a.Items.Add("500/25")
                cb_bmin_a.Items.Add("500/60")
                cb_bmin_a.Items.Add("550/25")

                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_015_01
                cb_bmin_a.EndUpdate()

            ElseIf omega = 0.5 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("150/35")
                cb_bmin_a.Items.Add("200/25")
                cb_bmin_a.Items.Add("200/45")
                cb_bmin_a.Items.Add("300/25")
                cb_bmin_a.Items.Add("300/45")
                cb_bmin_a.Items.Add("450/25")
                cb_bmin_a.Items.Add("450/45")
                cb_bmin_a.Items.Add("500/25")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_015_05
                cb_bmin_a.EndUpdate()

            ElseIf omega = 1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("200/25")
                cb_bmin_a.Items.Add("200/40")
                cb_bmin_a.Items.Add("250/25")
                cb_bmin_a.Items.Add("300/35")
                cb_bmin_a.Items.Add("400/25")
                cb_bmin_a.Items.Add("400/45")
                cb_bmin_a.Items.Add("500/25")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_015_10
                cb_bmin_a.EndUpdate()
            End If
        ElseIf n = 0.3 Then
            If omega = 0.1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("200/40")
                cb_bmin_a.Items.Add("300/25")
                cb_bmin_a.Items.Add("300/40")
                cb_bmin_a.Items.Add("400/25")
                cb_bmin_a.Items.Add("400/50")
                cb_bmin_a.Items.Add("550/25")
                cb_bmin_a.Items.Add("500/60")
                cb_bmin_a.Items.Add("550/40")
                cb_bmin_a.Items.Add("600/25")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_030_01
                cb_bmin_a.EndUpdate()

            ElseIf omega = 0.5 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("150/35")
                cb_bmin_a.Items.Add("200/25")
                cb_bmin_a.Items.Add("200/45")
                cb_bmin_a.Items.Add("300/25")
                cb_bmin_a.Items.Add("300/45")
                cb_bmin_a.Items.Add("550/25")
                cb_bmin_a.Items.Add("450/50")
                cb_bmin_a.Items.Add("600/25")
                cb_bmin_a.Items.Add("550/55")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_030_05
                cb_bmin_a.EndUpdate()

            ElseIf omega = 1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("150/30")
                cb_bmin_a.Items.Add("200/25")
                cb_bmin_a.Items.Add("200/40")
                cb_bmin_a.Items.Add("300/25")
                cb_bmin_a.Items.Add("250/50")
                cb_bmin_a.Items.Add("400/25")
                cb_bmin_a.Items.Add("450/50")
                cb_bmin_a.Items.Add("550/25")
                cb_bmin_a.Items.Add("500/40")
                cb_bmin_a.Items.Add("600/30")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_030_10
                cb_bmin_a.EndUpdate()
            End If
        ElseIf n = 0.5 Then
            If omega = 0.1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("200/30")
                cb_bmin_a.Items.Add("250/25")
                cb_bmin_a.Items.Add("300/40")
                cb_bmin_a.Items.Add("500/25")
                cb_bmin_a.Items.Add("500/50")
                cb_bmin_a.Items.Add("550/25")
                cb_bmin_a.Items.Add("550/60")
                cb_bmin_a.Items.Add("600/30")
                cb_bmin_a.Items.Add("600/75")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_050_01
                cb_bmin_a.EndUpdate()

            ElseIf omega = 0.5 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("250/35")
                cb_bmin_a.Items.Add("350/25")
                cb_bmin_a.Items.Add("300/45")
                cb_bmin_a.Items.Add("550/25")
                cb_bmin_a.Items.Add("450/50")
                cb_bmin_a.Items.Add("600/25")
                cb_bmin_a.Items.Add("500/60")
                cb_bmin_a.Items.Add("600/50")
                cb_bmin_a.Items.Add("600/70")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_050_05
                cb_bmin_a.EndUpdate()

            ElseIf omega = 1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("150/25")
                cb_bmin_a.Items.Add("200/40")
                cb_bmin_a.Items.Add("400/25")
                cb_bmin_a.Items.Add("250/40")
                cb_bmin_a.Items.Add("550/25")
                cb_bmin_a.Items.Add("450/45")
                cb_bmin_a.Items.Add("600/30")
                cb_bmin_a.Items.Add("500/60")
                cb_bmin_a.Items.Add("600/45")
                cb_bmin_a.Items.Add("600/60")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_050_10
                cb_bmin_a.EndUpdate()
            End If
        ElseIf n = 0.7 Then
            ' Each n = 0.7 list ends with a "b>600" entry instead of a number pair.
            If omega = 0.1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("300/30")
                cb_bmin_a.Items.Add("350/25")
                cb_bmin_a.Items.Add("500/25")
                cb_bmin_a.Items.Add("550/40")
                cb_bmin_a.Items.Add("600/25")
                cb_bmin_a.Items.Add("550/60")
                cb_bmin_a.Items.Add("600/45")
                cb_bmin_a.Items.Add("b>600")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_070_01
                cb_bmin_a.EndUpdate()

            ElseIf omega = 0.5 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("200/30")
                cb_bmin_a.Items.Add("250/25")
                cb_bmin_a.Items.Add("350/40")
                cb_bmin_a.Items.Add("550/25")
                cb_bmin_a.Items.Add("500/50")
                cb_bmin_a.Items.Add("600/40")
                cb_bmin_a.Items.Add("500/60")
                cb_bmin_a.Items.Add("600/50")
                cb_bmin_a.Items.Add("600/75")
                cb_bmin_a.Items.Add("b>600")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_070_05
                cb_bmin_a.EndUpdate()

            ElseIf omega = 1 Then
                'carica
                cb_bmin_a.BeginUpdate()
                cb_bmin_a.Items.Add("200/30")
                cb_bmin_a.Items.Add("300/25")
                cb_bmin_a.Items.Add("300/50")
                cb_bmin_a.Items.Add("600/30")
                cb_bmin_a.Items.Add("500/50")
                cb_bmin_a.Items.Add("600/45")
                cb_bmin_a.Items.Add("600/60")
                cb_bmin_a.Items.Add("b>600")
                'seleziona
                cb_bmin_a.SelectedIndex = pilB_ba_070_10
                cb_bmin_a.EndUpdate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the user's choice into the one field that matches the current pilB_nutili and
    ''' pilB_omegau, so each of the twelve pairs remembers its own selection across reloads. If the
    ''' class values are not exact literals, no field is updated.
    ''' </summary>
    Private Sub cb_bmin_a_SelectedIndexChanged(ByVal sender As Object, _
                      ByVal e As System.EventArgs) Handles cb_bmin_a.SelectedIndexChanged

        If b_eventoff = True Then Exit Sub

        ' The stored class values are read rather than recomputed, so the choice is filed under
        ' the pair the list was loaded for, provided neither field changed after loading.
        Dim n As Double = pilB_nutili
        Dim omega As Double = pilB_omegau

        If n = 0.15 And omega = 0.1 Then
            pilB_ba_015_01 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.15 And omega = 0.5 Then
            pilB_ba_015_05 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.15 And omega = 1 Then
            pilB_ba_015_10 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.3 And omega = 0.1 Then
            pilB_ba_030_01 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.3 And omega = 0.5 Then
            pilB_ba_030_05 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.3 And omega = 1 Then
            pilB_ba_030_10 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.5 And omega = 0.1 Then
            pilB_ba_050_01 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.5 And omega = 0.5 Then
            pilB_ba_050_05 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.5 And omega = 1 Then
            pilB_ba_050_10 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.7 And omega = 0.1 Then
            pilB_ba_070_01 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.7 And omega = 0.5 Then
            pilB_ba_070_05 = cb_bmin_a.SelectedIndex
        ElseIf n = 0.7 And omega = 1 Then
            pilB_ba_070_10 = cb_bmin_a.SelectedIndex
        End If

        ' Clears the previous output, so a result for an earlier selection is not shown next to
        ' the new one.
        txt_rminuti.Text = ""

    End Sub
#End Region
#Region "Sub per eseguire il Calcolo di Resistenza"
    ''' <summary>
    ''' Passes control straight to CalcolaResistenza without reading any input here.
    ''' </summary>
    Private Sub bt_calcola_res_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_calcola_res.Click
        CalcolaResistenza()
    End Sub
#End Region

End Class
