' Main menu for the fire-resistance checks. Eight buttons each open a modal dialog for one element
' type: columns by method A or B, non-load-bearing walls, load-bearing walls, beams, simply
' supported slabs, flat slabs and ribbed slabs. Hovering over a button shows that element's
' description through ScriviTesto and moves one picture into view. The completion flags
' (pilA_fatto … nerv_fatto) are declared outside this class. They choose each description's
' closing status line and which sections CreaRelazione puts into the report, and bt_relazione only
' starts saving when at least one of them is True.
Option Explicit On
Imports MideVan.Rel

Public Class Principale
    ''' <summary>
    ''' Set True at the start of Principale_Load and False at its end, so it is True only during
    ''' start-up.
    ''' </summary>
    Private b_eventoff As Boolean

    Private Sub Principale_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        b_eventoff = True
        ' Runs first, before the hover call below reads any _fatto flag through ScriviTesto.
        GeneraDatiEsempio()
        ' Point 10000,10000 lies far outside the client area, so this hides the picture without
        ' touching Visible. Each hover handler later brings exactly one picture back to a visible
        ' coordinate.
        pb_pilastro.Location = New Point(10000, 10000)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(10000, 10000)
        pb_trave.Location = New Point(10000, 10000)
        pb_piastra.Location = New Point(10000, 10000)
        pb_nervata.Location = New Point(10000, 10000)
        ' Reuses the first button's hover handler so the window opens with the method A text and
        ' the column picture. The handler ignores sender and e, so passing the form's own
        ' arguments is harmless.
        bt_pilastri_a_MouseHover(sender, e)
        ' The False argument is passed unchanged to g_dp.IntestazioneProgramma, and the string it
        ' returns becomes the window title.
        Me.Text = g_dp.IntestazioneProgramma(False)
        b_eventoff = False
    End Sub
    Private Sub bt_pilastri_a_Click(sender As Object, e As EventArgs) Handles bt_pilastri_a.Click
        Dim frm As New PilastriA
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        ' Both coordinates are overwritten on the next line, so Me.Location has no effect. With
        ' StartPosition Manual, the dialog always opens at screen point 50,50 wherever the main
        ' form is.
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        ' ShowDialog blocks until the dialog closes, so Dispose and the text refresh run only
        ' after the user is finished with it.
        frm.ShowDialog(Me)
        frm.Dispose()
        ' Rewrites the description after the dialog closes, so the status line picks up any change
        ' the dialog made to pilA_fatto.
        ScriviTesto(0)
    End Sub
    Private Sub bt_pilastri_b_Click(sender As Object, e As EventArgs) Handles bt_pilastri_b.Click
        ' Same open, position, dispose and refresh sequence as method A. Index 1 refreshes the
        ' method B text and its pilB_fatto status.
        Dim frm As New PilastriB
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        frm.ShowDialog(Me)
        frm.Dispose()
        ScriviTesto(1)
    End Sub
    Private Sub bt_muro_non_port_Click(sender As Object, e As EventArgs) Handles bt_muro_non_port.Click
        ' Index 2 refreshes the non-load-bearing wall description, whose status comes from
        ' murN_fatto.
        Dim frm As New MuriNonPortanti
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        frm.ShowDialog(Me)
        frm.Dispose()
        ScriviTesto(2)
    End Sub
    Private Sub bt_muro_port_Click(sender As Object, e As EventArgs) Handles bt_muro_port.Click
        ' Index 3 refreshes the load-bearing wall description, whose status comes from murP_fatto.
        Dim frm As New MuriPortanti
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        frm.ShowDialog(Me)
        frm.Dispose()
        ScriviTesto(3)
    End Sub
    Private Sub bt_travi_Click(sender As Object, e As EventArgs) Handles bt_travi.Click
        ' Index 4 refreshes the beam description, whose status comes from trav_fatto.
        Dim frm As New Travi
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        frm.ShowDialog(Me)
        frm.Dispose()
        ScriviTesto(4)
    End Sub
    Private Sub bt_solai_Click(sender As Object, e As EventArgs) Handles bt_solai.Click
        ' The Solai dialog maps to index 5, whose text covers simply supported solid slabs and
        ' reads sola_fatto.
        Dim frm As New Solai
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        frm.ShowDialog(Me)
        frm.Dispose()
        ScriviTesto(5)
    End Sub
    Private Sub bt_piastre_piane_Click(sender As Object, e As EventArgs) Handles bt_piastre_piane.Click
        ' Index 6 refreshes the flat slab description, whose status comes from piap_fatto.
        Dim frm As New Piastre_piane
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        frm.ShowDialog(Me)
        frm.Dispose()
        ScriviTesto(6)
    End Sub
    Private Sub bt_piastre_nerv_Click(sender As Object, e As EventArgs) Handles bt_piastre_nerv.Click
        ' Index 7 refreshes the ribbed slab description, whose status comes from nerv_fatto.
        Dim frm As New PiastreNervate
        Dim pnt As Point
        frm.StartPosition = FormStartPosition.Manual
        pnt = Me.Location
        pnt.X = 50 : pnt.Y = 50
        frm.Location = pnt
        frm.ShowDialog(Me)
        frm.Dispose()
        ScriviTesto(7)
    End Sub
    ''' <summary>
    ''' Indices 0 to 7 follow the button order used by the Click and MouseHover handlers. Each
    ''' branch builds a fixed paragraph and appends "CALCOLI SVOLTI" or "CALCOLI NON SVOLTI" from
    ''' that element's flag. For example, ele = 3 with murP_fatto True ends in "CALCOLI SVOLTI".
    ''' </summary>
    Sub ScriviTesto(ByVal ele As Integer)
        ' Clearing first means any ele outside 0 to 7 leaves the box empty, because no branch
        ' matches.
        txt_descriz.Text = ""
        If ele = 0 Then
            Dim str As String
            ' The status is read on every call, so reopening or hovering always reflects the
            ' current flag value.
            If pilA_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            txt_descriz.Text = "Pilastri calcolati secondo il metodo A." & vbCrLf & vbCrLf & _
            "La validità dei valori minimi è limitata ai seguenti casi:" & vbCrLf & _
            "- lunghezza effettiva del pilastro minore o uguale di 3 m" & vbCrLf & _
            "- primo ordine di eccentricità minore o uguale a emax 0.15h<emax<0.4h" & vbCrLf & _
            "- area di acciaio minore di quella di calcestruzzo." & vbCrLf & _
            "Si introduce un fattore di riduzione in caso di incendio in base al quale si ricavano i valori nella tabella (5.2a)." & vbCrLf & vbCrLf & _
            str
        ElseIf ele = 1 Then
            Dim str As String
            If pilB_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            txt_descriz.Text = "Pilastri calcolati secondo il metodo B." & vbCrLf & vbCrLf & _
            "La validità dei valori minimi di b è limitata ai seguenti casi:" & vbCrLf & _
            "- rapporto tra il primo ordine di eccentricità e il lato b minore o uguale di 0,25 con emax = 100 mm" & vbCrLf & _
            "- snellezza del pilastro in condizioni di incendio minore o uguale a 30." & vbCrLf & _
            "Dal livello di carico e dal rapporto meccanico di armatura si ricavano i valori nella tabella (5.2b)." & vbCrLf & vbCrLf & _
            str
        ElseIf ele = 2 Then
            Dim str As String
            If murN_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            txt_descriz.Text = "Muri non portanti in calcestruzzo." & vbCrLf & vbCrLf & _
            "I criteri di resistenza al fuoco richiesti sono la tenuta o l'ermeticità (E) e l'isolamento (I)." & vbCrLf & _
            "I minimi valori di spessore sono riportati nella tabella 5.3." & vbCrLf & _
            "Se gli aggregati utilizzati sono sono calcarei i valori ricavati da tabella devono essere ridotti del 10%." & vbCrLf & _
            "Il rapporto tra l'altezza del muro e lo spessore non deve superare 40." & vbCrLf & vbCrLf & _
            str
        ElseIf ele = 3 Then
            Dim str As String
            If murP_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            ' The number of trailing vbCrLf differs between branches (two in some, four in
            ' others), which changes how far below the paragraph the status line appears.
            txt_descriz.Text = "Muri portanti in calcestruzzo." & vbCrLf & vbCrLf & _
            "I criteri di resistenza al fuoco richiesti sono la resistanza meccanica (R), la tenuta o l'ermeticità (E) e l'isolamento (I)." & vbCrLf & _
            "I minimi valori di spessore sono riportati nella tabella 5.4." & vbCrLf & _
            "Tali valori sono ricavati in base ad un fattore di riduzione del carico in situazione di incendio." & vbCrLf & vbCrLf & vbCrLf & vbCrLf & _
            str
        ElseIf ele = 4 Then
            Dim str As String
            If trav_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            txt_descriz.Text = "Travi in cemento armato e cemento armato precompresso." & vbCrLf & vbCrLf & _
            "La tabella 5.5 dà i valori minimi per le travi semplicemente appoggiate per resistenza al fuoco da 30 minuti a 240 minuti." & vbCrLf & _
            "La tabella 5.6 indica i valori minimi per le travi continue." & vbCrLf & _
            "Il criterio di resistenza al fuoco richiesto è quello che riguarda la capacità portante (R)." & vbCrLf & vbCrLf & vbCrLf & vbCrLf & _
            str

        ElseIf ele = 5 Then
            Dim str As String
            If sola_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            txt_descriz.Text = "Piastre piene semplicemente appoggiate in c.a. e c.a.p." & vbCrLf & vbCrLf & _
            "Nella tabella 5.8 sono riportati i valori minimi dello spessore hs, dato dalla somma dello spessore dello strato di calcestruzzo e dello spessore del pavimento, e della distanza assiale delle barre d'armatura. " & vbCrLf & _
            "La piastra può essere monodirezionale o bidirezionale." & vbCrLf & vbCrLf & vbCrLf & vbCrLf & _
            str
        ElseIf ele = 6 Then
            Dim str As String
            If piap_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            txt_descriz.Text = "Piastre piane in cemento armato o in cemento armato precompresso." & vbCrLf & vbCrLf & _
            "Nella tabella 5.9 sono riportati i valori minimi dello spessore hs, dato dalla somma dello spessore dello strato di calcestruzzo e dello spessore del pavimento, e della distanza assiale delle barre d'armatura. " & vbCrLf & _
            "La redistribuzione del momento deve essere inferiore al 15%." & vbCrLf & vbCrLf & vbCrLf & _
            str
        ElseIf ele = 7 Then
            Dim str As String
            If nerv_fatto Then
                str = "CALCOLI SVOLTI"
            Else
                str = "CALCOLI NON SVOLTI"
            End If
            txt_descriz.Text = "Piastre nervate in cemento armato o in cemento armato precompresso." & vbCrLf & vbCrLf & _
            "Nella tabella 5.10 sono riportate le dimensioni minime della costola e della flangia per piastre nervate semplicemente appoggiate." & vbCrLf & _
            "La tabella 5.11 riporta, invece, i valori per piastre nervate con almeno un lato vincolato." & vbCrLf & vbCrLf & vbCrLf & _
            str

        End If
    End Sub
    ''' <summary>
    ''' Each hover handler writes the text first and then assigns all six picture locations. Exactly
    ''' one picture is visible afterwards, whatever the previous hover showed.
    ''' </summary>
    Private Sub bt_pilastri_a_MouseHover(sender As Object, e As EventArgs) Handles bt_pilastri_a.MouseHover
        ScriviTesto(0)
        pb_pilastro.Location = New Point(440, 195)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(10000, 10000)
        pb_trave.Location = New Point(10000, 10000)
        pb_piastra.Location = New Point(10000, 10000)
        pb_nervata.Location = New Point(10000, 10000)
    End Sub
    Private Sub bt_pilastri_b_MouseHover(sender As Object, e As EventArgs) Handles bt_pilastri_b.MouseHover
        ScriviTesto(1)
        ' Methods A and B share pb_pilastro at the same position, so moving between the two column
        ' buttons changes only the text.
        pb_pilastro.Location = New Point(440, 195)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(10000, 10000)
        pb_trave.Location = New Point(10000, 10000)
        pb_piastra.Location = New Point(10000, 10000)
        pb_nervata.Location = New Point(10000, 10000)
    End Sub
    Private Sub bt_muro_non_port_MouseHover(sender As Object, e As EventArgs) Handles bt_muro_non_port.MouseHover
        ScriviTesto(2)
        pb_pilastro.Location = New Point(10000, 10000)
        pb_murinoport.Location = New Point(455, 195)
        pb_muroport.Location = New Point(10000, 10000)
        pb_trave.Location = New Point(10000, 10000)
        pb_piastra.Location = New Point(10000, 10000)
        pb_nervata.Location = New Point(10000, 10000)
    End Sub
    Private Sub bt_muro_port_MouseHover(sender As Object, e As EventArgs) Handles bt_muro_port.MouseHover
        ScriviTesto(3)
        pb_pilastro.Location = New Point(10000, 10000)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(450, 195)
        pb_trave.Location = New Point(10000, 10000)
        pb_piastra.Location = New Point(10000, 10000)
        pb_nervata.Location = New Point(10000, 10000)
    End Sub
    Private Sub bt_travi_MouseHover(sender As Object, e As EventArgs) Handles bt_travi.MouseHover
        ScriviTesto(4)
        pb_pilastro.Location = New Point(10000, 10000)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(10000, 10000)
        ' Beams and all three slab kinds use y = 273, while columns and walls use y = 195. The x
        ' values differ per picture.
        pb_trave.Location = New Point(425, 273)
        pb_piastra.Location = New Point(10000, 10000)
        pb_nervata.Location = New Point(10000, 10000)
    End Sub
    Private Sub bt_solai_MouseHover(sender As Object, e As EventArgs) Handles bt_solai.MouseHover
        ScriviTesto(5)
        pb_pilastro.Location = New Point(10000, 10000)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(10000, 10000)
        pb_trave.Location = New Point(10000, 10000)
        ' pb_piastra serves both bt_solai and bt_piastre_piane at 410,273. Only the description
        ' text tells those two hovers apart.
        pb_piastra.Location = New Point(410, 273)
        pb_nervata.Location = New Point(10000, 10000)
    End Sub
    Private Sub bt_piastre_piane_MouseHover(sender As Object, e As EventArgs) Handles bt_piastre_piane.MouseHover
        ScriviTesto(6)
        pb_pilastro.Location = New Point(10000, 10000)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(10000, 10000)
        pb_trave.Location = New Point(10000, 10000)
        pb_piastra.Location = New Point(410, 273)
        pb_nervata.Location = New Point(10000, 10000)
    End Sub
    Private Sub bt_piastre_nerv_MouseHover(sender As Object, e As EventArgs) Handles bt_piastre_nerv.MouseHover
        ScriviTesto(7)
        pb_pilastro.Location = New Point(10000, 10000)
        pb_murinoport.Location = New Point(10000, 10000)
        pb_muroport.Location = New Point(10000, 10000)
        pb_trave.Location = New Point(10000, 10000)
        pb_piastra.Location = New Point(10000, 10000)
        pb_nervata.Location = New Point(410, 273)
    End Sub
    Private Sub bt_relazione_Click(sender As Object, e As EventArgs) Handles bt_relazione.Click
        ' VB's Or evaluates all eight flags, and any single True one is enough. The else branch
        ' covers the case where no element has been calculated, so no empty report is saved.
        If pilA_fatto Or pilB_fatto Or murN_fatto Or murP_fatto Or trav_fatto Or sola_fatto Or piap_fatto Or nerv_fatto Then
            ' CreaRelazione is passed as a delegate rather than called here, so
            ' g_dp.ProgSalvaRelazione decides when to build the report, using SaveFileDialog1 to
            ' choose the file.
            g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf CreaRelazione, True, True, String.Empty)
        Else
            ' The information box is the only feedback given when every flag is False.
            MessageBox.Show("Non sono stati svolti i calcoli, è impossibile" & vbCrLf & _
                            "generare la relazione di calcolo.", _
                            "Avviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Relazione di tutto il programma: le relazioni degli elementi calcolati (*_fatto), nell'ordine
    ''' dei pulsanti, ciascuna scritta dalla sua finestra. Per i pilastri col metodo A si usa quella
    ''' della vista confermata: tabella (pilA_tabell) o formula.
    ''' </summary>
    Function CreaRelazione() As MideVan.RelRelazione
        ' Sections are appended in button order, so the report always lists columns A, columns B,
        ' walls, beams, slabs, flat slabs and ribbed slabs, skipping those whose flag is False. If
        ' no flag were True, the returned report would have no sections.
        Dim rel As New MideVan.RelRelazione
        If pilA_fatto Then
            ' A fresh dialog instance is created only to call its report method. It is never
            ' shown, and Using disposes it even if report creation throws.
            Using frm As New PilastriA
                ' pilA_tabell chooses between the table-based and the formula-based method A
                ' report, and only one of the two is added.
                If pilA_tabell Then
                    rel.Incorpora(frm.CreaRelazioneTabella(), 0, False)
                Else
                    rel.Incorpora(frm.CreaRelazioneFormula(), 0, False)
                End If
            End Using
        End If
        If pilB_fatto Then
            Using frm As New PilastriB
                ' Method B offers only a table report, so there is no choice like the one made for
                ' method A.
                rel.Incorpora(frm.CreaRelazioneTabella(), 0, False)
            End Using
        End If
        If murN_fatto Then
            Using frm As New MuriNonPortanti
                ' Every other element calls CreaRelazione on its own dialog with the same
                ' Incorpora arguments, 0 and False.
                rel.Incorpora(frm.CreaRelazione(), 0, False)
            End Using
        End If
        If murP_fatto Then
            Using frm As New MuriPortanti
                rel.Incorpora(frm.CreaRelazione(), 0, False)
            End Using
        End If
        If trav_fatto Then
            Using frm As New Travi
                rel.Incorpora(frm.CreaRelazione(), 0, False)
            End Using
        End If
        If sola_fatto Then
            Using frm As New Solai
                rel.Incorpora(frm.CreaRelazione(), 0, False)
            End Using
        End If
        If piap_fatto Then
            Using frm As New Piastre_piane
                rel.Incorpora(frm.CreaRelazione(), 0, False)
            End Using
        End If
        If nerv_fatto Then
            Using frm As New PiastreNervate
                rel.Incorpora(frm.CreaRelazione(), 0, False)
            End Using
        End If
        ' Returned to g_dp.ProgSalvaRelazione, which invokes this function through the delegate
        ' passed in bt_relazione_Click.
        Return rel
    End Function

End Class
