Imports MideVan.Finestra
Imports System.Xml.Serialization
Imports MideVan.Rel
Imports MideVan
Imports MideVan.MuroBase
Imports MideVan.Visibility
Imports MideVan.Area
Imports MideVan.Canne
Imports MideVan.Common
Imports MideVan.Norme

Partial Public Class PilastriB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the allowed width/axis distance pairs for the current pilB_nutili, pilB_omegau and
    ''' pilB_rminut to cb_bmin_a_ricav. The table is a grid of four disab values by three w values,
    ''' with six ratings in each cell.
    ''' </summary>
    Sub CalcolaDimensioni()
        ' disab picks the row of the table and w the column inside it. Both are read once from the
        ' form fields, so all twelve branches of the If below test the same pair of values.
        Dim disab As Double
        ' A local Double starts at 0 until it is assigned. Since 0 is none of the listed w values,
        ' a zero in pilB_omegau also reaches no branch, and the same holds for disab.
        Dim w As Double
        ' The two ratios are compared below with exact Double equality against the literals 0.15,
        ' 0.3, 0.5 and 0.7 for disab and 0.1, 0.5 and 1 for w. A value that only rounds to one of
        ' them matches no branch. For example, 0.1 + 0.2 gives 0.30000000000000004, not 0.3.
        disab = pilB_nutili
        ' A value between the listed ones, such as w = 0.3, is not interpolated. It matches no
        ' branch, and since the If has no Else the combo is left exactly as it was.
        w = pilB_omegau

        ' The twelve branches are ordered by disab (0.15, 0.3, 0.5, 0.7) and, inside each, by w
        ' (0.1, 0.5, 1). No two branches test the same pair, so at most one cell is used per call.
        ' And evaluates both comparisons, but a Double equality has no side effect, so the outcome
        ' is the same as with AndAlso. For example, disab = 0.3 and w = 0.5 fails the first four
        ' tests and enters the fifth.
        If disab = 0.15 And w = 0.1 Then
            ' There is no Case Else. A rating outside R030 to R240 adds nothing and leaves the
            ' current selection untouched.
            Select Case pilB_rminut
                ' Select Case tests the Cases from the top and runs only the first match. Every
                ' one of the twelve cells lists the same six ratings in the same order, R030 to
                ' R240. A rating added to the grid has to be added to all twelve Selects, or the
                ' cells that lack it add nothing for it.
                Case Resistenza.R030
                    ' Every Case wraps its Adds in BeginUpdate and EndUpdate so the combo redraws
                    ' once. EndUpdate must stay after the Adds in each Case, or drawing of the
                    ' combo stays suspended.
                    cb_bmin_a_ricav.BeginUpdate()
                    ' Each entry is written as "width/axis distance", and any entry listed for a
                    ' rating is an allowed alternative. Entries run from the narrowest width with
                    ' the largest axis distance to the widest with the smallest. For example, R060
                    ' here gives "150/30" then "200/25".
                    cb_bmin_a_ricav.Items.Add("150/25")
                    ' Items.Add appends without clearing, so index 0 is whatever item is first in
                    ' the list. It is the first pair just added only when the list was empty
                    ' before this call.
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/30")
                    ' Nothing clears Items first, so two calls with the same inputs leave four
                    ' entries: 150/30, 200/25, 150/30, 200/25. Index 0 then still points at the
                    ' first of them.
                    cb_bmin_a_ricav.Items.Add("200/25")
                    ' Setting SelectedIndex also puts that item's text into the combo's Text,
                    ' which Conferma_Click and Relazione_Click compare with the empty string.
                    ' WinForms raises SelectedIndexChanged when the index actually changes, so a
                    ' handler on that event would run before EndUpdate.
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                ' In this cell the first width listed for each rating, from R030 to R240, is 150,
                ' 150, 200, 250, 400 and 500. R090 is the first rating here whose smallest width
                ' exceeds 150.
                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/40")
                    cb_bmin_a_ricav.Items.Add("250/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("250/50")
                    cb_bmin_a_ricav.Items.Add("350/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("400/50")
                    cb_bmin_a_ricav.Items.Add("500/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/60")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.15 And w = 0.5 Then
            ' Keeping disab at 0.15 but taking w = 0.5 gives first widths equal to or narrower
            ' than the w = 0.1 cell. R240, for example, starts at 450/45 here, against 500/60 for
            ' w = 0.1 and 400/45 for w = 1.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                ' R030 and R060 add the same single pair, 150/25, in this cell. The combo content
                ' alone therefore cannot tell these two ratings apart.
                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/35")
                    cb_bmin_a_ricav.Items.Add("200/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/45")
                    cb_bmin_a_ricav.Items.Add("300/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/45")
                    cb_bmin_a_ricav.Items.Add("450/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("450/45")
                    cb_bmin_a_ricav.Items.Add("500/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.15 And w = 1 Then
            ' In this cell R030, R060 and R090 each add a single pair, 150/25, 150/25 and 200/25,
            ' so for them the combo offers one width only.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/40")
                    cb_bmin_a_ricav.Items.Add("250/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/35")
                    cb_bmin_a_ricav.Items.Add("400/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("400/45")
                    cb_bmin_a_ricav.Items.Add("500/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.3 And w = 0.1 Then
            ' Raising disab from 0.15 to 0.3 at w = 0.1 widens the lists. R120 starts at 400/50
            ' here, against 250/50 in the first cell, and R060 now needs two pairs where R030
            ' still has one.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/40")
                    cb_bmin_a_ricav.Items.Add("300/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/40")
                    cb_bmin_a_ricav.Items.Add("400/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("400/50")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/60")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("550/40")
                    cb_bmin_a_ricav.Items.Add("600/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.3 And w = 0.5 Then
            ' Worked trace: with disab = 0.3, w = 0.5 and pilB_rminut = R090, this branch and then
            ' Case R090 run. They add 200/45 and 300/25 and select 200/45, provided the list was
            ' empty before.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/35")
                    cb_bmin_a_ricav.Items.Add("200/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/45")
                    cb_bmin_a_ricav.Items.Add("300/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/45")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("450/50")
                    cb_bmin_a_ricav.Items.Add("600/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("550/55")
                    cb_bmin_a_ricav.Items.Add("600/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.3 And w = 1 Then
            ' At w = 1 the lists come back down from the w = 0.5 cell for most ratings. R120, for
            ' example, starts at 250/50 here against 300/45 there.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/30")
                    cb_bmin_a_ricav.Items.Add("200/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/40")
                    cb_bmin_a_ricav.Items.Add("300/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("250/50")
                    cb_bmin_a_ricav.Items.Add("400/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("450/50")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/40")
                    ' Every other Case in this cell ends with a pair whose axis distance is 25,
                    ' but R240 ends with 600/30.
                    cb_bmin_a_ricav.Items.Add("600/30")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.5 And w = 0.1 Then
            ' R030 adds two pairs here, 200/30 and 250/25. Every other cell with disab 0.5 or
            ' below lists only 150/25 for R030.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/30")
                    cb_bmin_a_ricav.Items.Add("250/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/40")
                    cb_bmin_a_ricav.Items.Add("500/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/50")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    ' Only one pair is listed for R120 in this cell, even though the neighbouring
                    ' ratings list two.
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("550/60")
                    cb_bmin_a_ricav.Items.Add("600/30")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    ' Only one pair is listed here, so it is the only choice for this rating.
                    cb_bmin_a_ricav.Items.Add("600/75")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.5 And w = 0.5 Then
            ' Worked trace: disab = 0.5, w = 0.5 and R060 reach the Case below, which adds 250/35
            ' and 350/25 and selects 250/35 on an empty list.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("250/35")
                    cb_bmin_a_ricav.Items.Add("350/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/45")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("450/50")
                    cb_bmin_a_ricav.Items.Add("600/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                ' For R180 this cell lists 500/60 and 600/50, so neither entry ends in /25.
                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/60")
                    cb_bmin_a_ricav.Items.Add("600/50")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("600/70")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.5 And w = 1 Then
            ' At disab = 0.5 and w = 1, R030 falls back to the single pair 150/25, while R240 has
            ' only 600/60, a smaller axis distance than the 600/75 of the w = 0.1 cell.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("150/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/40")
                    cb_bmin_a_ricav.Items.Add("400/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("250/40")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("450/45")
                    cb_bmin_a_ricav.Items.Add("600/30")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/60")
                    cb_bmin_a_ricav.Items.Add("600/45")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("600/60")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        ElseIf disab = 0.7 And w = 0.1 Then
            ' In top-down order this is the first cell that adds "b>600", and it does so for both
            ' R180 and R240. Code that splits the combo text on "/" gets a single part for those
            ' entries.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/30")
                    cb_bmin_a_ricav.Items.Add("350/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    ' Only one pair, 500/25, is listed for R060 here, while R030 in the same cell
                    ' has two.
                    cb_bmin_a_ricav.Items.Add("500/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("550/40")
                    cb_bmin_a_ricav.Items.Add("600/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("550/60")
                    cb_bmin_a_ricav.Items.Add("600/45")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    ' "b>600" takes the place of a pair. The table gives no width of 600 or less
                    ' for this combination, and the entry has no axis distance part.
                    cb_bmin_a_ricav.Items.Add("b>600")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("b>600")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select


        ElseIf disab = 0.7 And w = 0.5 Then
            ' In this cell the first width falls as the rating rises from R090 to R120, from
            ' 550/50 to 500/60. Widths are therefore not ordered by rating in every cell.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/30")
                    cb_bmin_a_ricav.Items.Add("250/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("350/40")
                    cb_bmin_a_ricav.Items.Add("550/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("550/50")
                    cb_bmin_a_ricav.Items.Add("600/40")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/60")
                    cb_bmin_a_ricav.Items.Add("600/50")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    ' R180 has the single pair 600/75 here, and R240 moves on to "b>600".
                    cb_bmin_a_ricav.Items.Add("600/75")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("b>600")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select


        ElseIf disab = 0.7 And w = 1 Then
            ' Worked trace: disab = 0.7, w = 1 and R120 add only 600/60. R180 and R240 both give
            ' "b>600", as in the w = 0.1 cell.
            Select Case pilB_rminut
                Case Resistenza.R030
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("200/30")
                    cb_bmin_a_ricav.Items.Add("300/25")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R060
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("300/50")
                    cb_bmin_a_ricav.Items.Add("600/30")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R090
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("500/50")
                    cb_bmin_a_ricav.Items.Add("600/45")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R120
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("600/60")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R180
                    cb_bmin_a_ricav.BeginUpdate()
                    ' "b>600" is a non-empty text once selected, so Conferma_Click still treats it
                    ' as a result and sets pilB_fatto.
                    cb_bmin_a_ricav.Items.Add("b>600")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()

                Case Resistenza.R240
                    cb_bmin_a_ricav.BeginUpdate()
                    cb_bmin_a_ricav.Items.Add("b>600")
                    cb_bmin_a_ricav.SelectedIndex = 0
                    cb_bmin_a_ricav.EndUpdate()
            End Select

        End If

    End Sub


    ''' <summary>
    ''' pilB_fatto is only ever set to True here, never reset to False. A True left by earlier code
    ''' therefore survives a confirm with no result.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Conferma.Click

        ' Or evaluates both sides. A filled txt_rminuti counts as a result on its own, even when
        ' the combo text is empty, and the reverse also holds.
        If txt_rminuti.Text <> "" Or cb_bmin_a_ricav.Text <> "" Then
            ' Setting the field is all this handler records. The combo and text box values are not
            ' copied anywhere here before the form closes.
            pilB_fatto = True
        End If

        ' Close runs whether or not the flag was set, so confirming with no result still closes
        ' the form.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Annulla_Click never writes pilB_fatto, so the flag keeps whatever value it had when the form
    ''' was opened or last confirmed.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annulla.Click

        ' The prior values are restored before Close, so they are already back in place when the
        ' form closes.
        backup_ripristina()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves the calculation report only when a result exists. It uses the same test as
    ''' Conferma_Click.
    ''' </summary>
    Private Sub Relazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relazione.Click

        ' After CalcolaDimensioni has added and selected an item, cb_bmin_a_ricav.Text is that
        ' item and this test passes. If no branch matched and the combo was empty, only a filled
        ' txt_rminuti lets the report through.
        If txt_rminuti.Text <> "" Or cb_bmin_a_ricav.Text <> "" Then

            ' CreaRelazioneTabella is passed as a delegate and is called back to produce the
            ' report content. SaveFileDialog1 is handed over with it.
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazioneTabella, True, True, String.Empty)

        Else

            ' Without a result nothing is saved. A warning box is shown and the form stays open.
            MessageBox.Show("Occorre eseguire il calcolo!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If

    End Sub

End Class
