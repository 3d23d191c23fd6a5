' Derives a Resistenza value for a pillar from tabulated cases, shows it as a minutes label, and
' wires two controls to the same state. CalcolaResistenza uses the pair pilB_nutili and
' pilB_omegau to choose one of twelve tables. It reads only the selector field that belongs to
' that pair, stores the result in pilB_rminut, and then renders pilB_rminut into txt_rminuti.
' pilB_rminut is shared with the cb_rminuti handler, which overwrites it from the combo box index,
' so whichever of the two ran last decides the value. The button handler hands off to
' CalcolaDimensioni.
Partial Public Class PilastriB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two stages: a lookup that may assign pilB_rminut, then a formatting step that reads
    ''' pilB_rminut whether or not the lookup assigned it. The lookup needs pilB_nutili, pilB_omegau
    ''' and the matching pilB_ba_* selector to be set beforehand. If the pair matches none of the
    ''' twelve combinations (0.15, 0.3, 0.5 or 0.7 with 0.1, 0.5 or 1.0), or the selector holds a
    ''' value no Case lists, pilB_rminut keeps its previous value, for example one chosen through
    ''' cb_rminuti.
    ''' </summary>
    Public Sub CalcolaResistenza()


        ' The tests use exact equality, so the pair must hold exactly these literals; a value such
        ' as 0.2 falls through every branch. And evaluates both comparisons, which does no harm
        ' here because neither has side effects.
        If pilB_nutili = 0.15 And pilB_omegau = 0.1 Then

            ' In this table the cases come in pairs that share a result, apart from the first. A
            ' combination with a smaller b and a larger a gives the same Resistenza as the next
            ' one ending in a25; for example, b150a30 and b200a25 both give R060.
            Select Case pilB_ba_015_01

                Case bmin_a_n015_omega01.b150a25
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n015_omega01.b150a30
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n015_omega01.b200a25
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n015_omega01.b200a40
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n015_omega01.b250a25
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n015_omega01.b250a50
                    pilB_rminut = Resistenza.R120

                Case bmin_a_n015_omega01.b350a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n015_omega01.b400a50
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n015_omega01.b500a25
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n015_omega01.b500a60

                    pilB_rminut = Resistenza.R240

                Case bmin_a_n015_omega01.b550a25
                    pilB_rminut = Resistenza.R240

            End Select
        ElseIf pilB_nutili = 0.15 And pilB_omegau = 0.5 Then

            ' This branch consults only pilB_ba_015_05 and ignores the other selector fields. Its
            ' lowest result is R060, because no case here yields R030.
            Select Case pilB_ba_015_05

                Case bmin_a_n015_omega05.b150a25
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n015_omega05.b150a35

                    pilB_rminut = Resistenza.R090
                Case bmin_a_n015_omega05.b200a25
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n015_omega05.b200a45
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n015_omega05.b300a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n015_omega05.b300a45
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n015_omega05.b450a25
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n015_omega05.b450a45
                    pilB_rminut = Resistenza.R240
                Case bmin_a_n015_omega05.b500a25
                    pilB_rminut = Resistenza.R240


            End Select
        ElseIf pilB_nutili = 0.15 And pilB_omegau = 1.0 Then

            ' As in the previous table, no case yields R030. R090 comes from b200a25 alone, while
            ' every higher result has two cases.
            Select Case pilB_ba_015_10

                Case bmin_a_n015_omega10.b150a25
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n015_omega10.b200a25

                    pilB_rminut = Resistenza.R090
                Case bmin_a_n015_omega10.b200a40
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n015_omega10.b250a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n015_omega10.b300a35
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n015_omega10.b400a25
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n015_omega10.b400a45
                    pilB_rminut = Resistenza.R240
                Case bmin_a_n015_omega10.b500a25
                    pilB_rminut = Resistenza.R240

            End Select
        ElseIf pilB_nutili = 0.3 And pilB_omegau = 0.1 Then

            ' Case order follows the result, not the numbers in the names. b550a25 gives R120
            ' while b500a60 gives R180, so a result cannot be inferred by comparing the names.
            Select Case pilB_ba_030_01


                Case bmin_a_n030_omega01.b150a25
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n030_omega01.b200a40

                    pilB_rminut = Resistenza.R060
                Case bmin_a_n030_omega01.b300a25
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n030_omega01.b300a40
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n030_omega01.b400a25
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n030_omega01.b400a50
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n030_omega01.b550a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n030_omega01.b500a60
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n030_omega01.b550a40
                    pilB_rminut = Resistenza.R240
                Case bmin_a_n030_omega01.b600a25
                    pilB_rminut = Resistenza.R240
            End Select
        ElseIf pilB_nutili = 0.3 And pilB_omegau = 0.5 Then


            ' Example: pilB_nutili = 0.3, pilB_omegau = 0.5 and pilB_ba_030_05 = b450a50 select
            ' this branch and match the R180 case. The formatting step at the end then writes "180
            ' min".
            Select Case pilB_ba_030_05

                Case bmin_a_n030_omega05.b150a25
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n030_omega05.b150a35
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n030_omega05.b200a25

                    pilB_rminut = Resistenza.R060
                Case bmin_a_n030_omega05.b200a45
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n030_omega05.b300a25
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n030_omega05.b300a45

                    pilB_rminut = Resistenza.R120
                Case bmin_a_n030_omega05.b550a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n030_omega05.b450a50
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n030_omega05.b550a55
                    pilB_rminut = Resistenza.R240
                Case bmin_a_n030_omega05.b600a25

                    pilB_rminut = Resistenza.R240
            End Select
        ElseIf pilB_nutili = 0.3 And pilB_omegau = 1.0 Then


            ' Here too the names do not rank the results: b250a50 gives R120, while b300a25 gives
            ' only R090 and b500a40 gives R240.
            Select Case pilB_ba_030_10

                Case bmin_a_n030_omega10.b150a25
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n030_omega10.b150a30
                    pilB_rminut = Resistenza.R060

                Case bmin_a_n030_omega10.b200a25
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n030_omega10.b200a40
                    pilB_rminut = Resistenza.R090

                Case bmin_a_n030_omega10.b300a25
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n030_omega10.b250a50
                    pilB_rminut = Resistenza.R120

                Case bmin_a_n030_omega10.b400a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n030_omega10.b450a50
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n030_omega10.b550a25
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n030_omega10.b500a40
                    pilB_rminut = Resistenza.R240

                Case bmin_a_n030_omega10.b600a30
                    pilB_rminut = Resistenza.R240
            End Select
        ElseIf pilB_nutili = 0.5 And pilB_omegau = 0.1 Then

            ' In this table R090 and R120 each come from a single case, b500a50 and b550a25. The
            ' other results have two cases each, except R240, which only b600a75 gives.
            Select Case pilB_ba_050_01

                Case bmin_a_n050_omega01.b200a30
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n050_omega01.b250a25
                    pilB_rminut = Resistenza.R030

                Case bmin_a_n050_omega01.b300a40

                    pilB_rminut = Resistenza.R060
                Case bmin_a_n050_omega01.b500a25
                    pilB_rminut = Resistenza.R060

                Case bmin_a_n050_omega01.b500a50
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n050_omega01.b550a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n050_omega01.b550a60
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n050_omega01.b600a30
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n050_omega01.b600a75

                    pilB_rminut = Resistenza.R240
            End Select
        ElseIf pilB_nutili = 0.5 And pilB_omegau = 0.5 Then

            ' R030 comes only from b150a25. Every higher result has two cases, except R240, which
            ' only b600a70 gives.
            Select Case pilB_ba_050_05

                Case bmin_a_n050_omega05.b150a25
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n050_omega05.b250a35
                    pilB_rminut = Resistenza.R060

                Case bmin_a_n050_omega05.b350a25
                    pilB_rminut = Resistenza.R060

                Case bmin_a_n050_omega05.b300a45

                    pilB_rminut = Resistenza.R090
                Case bmin_a_n050_omega05.b550a25
                    pilB_rminut = Resistenza.R090

                Case bmin_a_n050_omega05.b450a50
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n050_omega05.b600a25
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n050_omega05.b500a60
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n050_omega05.b600a50
                    pilB_rminut = Resistenza.R180

                Case bmin_a_n050_omega05.b600a70
                    pilB_rminut = Resistenza.R240
            End Select
        ElseIf pilB_nutili = 0.5 And pilB_omegau = 1.0 Then

            ' Several names here hold b600 (b600a30, b600a45, b600a60), and each leads to a
            ' different result, R120, R180 and R240.
            Select Case pilB_ba_050_10


                Case bmin_a_n050_omega10.b150a25
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n050_omega10.b200a40
                    pilB_rminut = Resistenza.R060
                Case bmin_a_n050_omega10.b400a25
                    pilB_rminut = Resistenza.R060

                Case bmin_a_n050_omega10.b250a40
                    pilB_rminut = Resistenza.R090

                Case bmin_a_n050_omega10.b550a25
                    pilB_rminut = Resistenza.R090

                Case bmin_a_n050_omega10.b450a45
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n050_omega10.b600a30

                    pilB_rminut = Resistenza.R120
                Case bmin_a_n050_omega10.b500a60
                    pilB_rminut = Resistenza.R180
                Case bmin_a_n050_omega10.b600a45
                    pilB_rminut = Resistenza.R180

                Case bmin_a_n050_omega10.b600a60
                    pilB_rminut = Resistenza.R240
            End Select

        ElseIf pilB_nutili = 0.7 And pilB_omegau = 0.1 Then

            ' No case in this table yields R240, so for this pair pilB_rminut reaches at most
            ' R180, which bmag600 sets. R060 comes from b500a25 alone.
            Select Case pilB_ba_070_01


                Case bmin_a_n070_omega01.b300a30
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n070_omega01.b350a25
                    pilB_rminut = Resistenza.R030

                Case bmin_a_n070_omega01.b500a25

                    pilB_rminut = Resistenza.R060

                Case bmin_a_n070_omega01.b550a40
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n070_omega01.b600a25
                    pilB_rminut = Resistenza.R090

                Case bmin_a_n070_omega01.b550a60
                    pilB_rminut = Resistenza.R120

                Case bmin_a_n070_omega01.b600a45
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n070_omega01.bmag600
                    pilB_rminut = Resistenza.R180
            End Select


        ElseIf pilB_nutili = 0.7 And pilB_omegau = 0.5 Then

            ' Unlike the 0.1 table for the same pilB_nutili, bmag600 maps to R240 here. R180 comes
            ' from b600a75 alone.
            Select Case pilB_ba_070_05


                Case bmin_a_n070_omega05.b200a30

                    pilB_rminut = Resistenza.R030
                Case bmin_a_n070_omega05.b250a25

                    pilB_rminut = Resistenza.R030

                Case bmin_a_n070_omega05.b350a40

                    pilB_rminut = Resistenza.R060
                Case bmin_a_n070_omega05.b550a25

                    pilB_rminut = Resistenza.R060
                Case bmin_a_n070_omega05.b500a50

                    pilB_rminut = Resistenza.R090
                Case bmin_a_n070_omega05.b600a40

                    pilB_rminut = Resistenza.R090
                Case bmin_a_n070_omega05.b500a60

                    pilB_rminut = Resistenza.R120

                Case bmin_a_n070_omega05.b600a50

                    pilB_rminut = Resistenza.R120
                Case bmin_a_n070_omega05.b600a75

                    pilB_rminut = Resistenza.R180
                Case bmin_a_n070_omega05.bmag600

                    pilB_rminut = Resistenza.R240
            End Select

        ElseIf pilB_nutili = 0.7 And pilB_omegau = 1.0 Then
            ' As with omega 0.1, no case yields R240, and bmag600 gives R180. Each result from
            ' R030 to R090 has two cases.
            Select Case pilB_ba_070_10

                Case bmin_a_n070_omega10.b200a30
                    pilB_rminut = Resistenza.R030

                Case bmin_a_n070_omega10.b300a25
                    pilB_rminut = Resistenza.R030
                Case bmin_a_n070_omega10.b300a50
                    pilB_rminut = Resistenza.R060

                Case bmin_a_n070_omega10.b600a30
                    pilB_rminut = Resistenza.R060

                Case bmin_a_n070_omega10.b500a50
                    pilB_rminut = Resistenza.R090
                Case bmin_a_n070_omega10.b600a45
                    pilB_rminut = Resistenza.R090

                Case bmin_a_n070_omega10.b600a60
                    pilB_rminut = Resistenza.R120
                Case bmin_a_n070_omega10.bmag600
                    pilB_rminut = Resistenza.R180
            End Select
        End If

        ' Runs after every path through the lookup, including the paths that assign nothing, so it
        ' renders whatever pilB_rminut holds at this point. A value outside the six listed members
        ' leaves txt_rminuti unchanged.
        Select Case pilB_rminut
            Case Resistenza.R030
                txt_rminuti.Text = "30 min"
            Case Resistenza.R060
                txt_rminuti.Text = "60 min"
            Case Resistenza.R090
                txt_rminuti.Text = "90 min"
            Case Resistenza.R120
                txt_rminuti.Text = "120 min"
            Case Resistenza.R180
                txt_rminuti.Text = "180 min"
            Case Resistenza.R240
                txt_rminuti.Text = "240 min"

        End Select
    End Sub
    ''' <summary>
    ''' Lets the user set the Resistenza directly instead of deriving it. This handler does not
    ''' update txt_rminuti; the label changes only on the next CalcolaResistenza call, which also
    ''' overwrites this choice if its lookup matches a case.
    ''' </summary>
    Private Sub cb_rminuti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_rminuti.SelectedIndexChanged
        ' CType turns the item position into the enum's underlying value without checking it, so
        ' the items must be listed in the order of the Resistenza values: index 0 becomes the
        ' member whose value is 0, and so on.
        pilB_rminut = CType(cb_rminuti.SelectedIndex, Resistenza)
        ' Empties cb_bmin_a_ricav on every selection change, so nothing it listed earlier survives
        ' a new choice here.
        cb_bmin_a_ricav.Items.Clear()
    End Sub


    ''' <summary>
    ''' Delegates straight to CalcolaDimensioni and keeps no state of its own.
    ''' </summary>
    Private Sub bt_calcola_dim_Click(sender As Object, e As EventArgs) Handles bt_calcola_dim.Click
        CalcolaDimensioni()
    End Sub
End Class
