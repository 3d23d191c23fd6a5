''' <summary>
''' Classificazione di Jasarevic e Kovacevic (indice n). A ogni parametro si attribuisce il
''' coefficiente della classe in cui cade (da 5, la classe migliore, a 1); ne servono almeno tre
''' fra le proprietà geomeccaniche (parametri 1..5) e almeno tre fra quelle geologico -
''' ingegneristiche (6..11). L'indice n è la media dei coefficienti attribuiti. Con la
''' correlazione attiva si ricava RMRc = 20 n - 10 (il centro della classe RMR corrispondente) e
''' da questo coesione c = 5 RMRc [kPa], angolo di attrito phi = 0.5 RMRc + 5 [°] e modulo
''' elastico E = 10^((RMRc - 10) / 40) [GPa] espresso in MPa. Scelte e risultati stanno nelle
''' variabili jek_*.
''' </summary>
Public Class classif_JeK
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NOMI and CLASSI are parallel by index: entry i describes parameter i + 1, and CLASSI(i)(k)
    ''' is the class scored 5 - k. Indices 0 to 4 form the geomechanical group and 5 to 10 the
    ''' geological-engineering group, the same split CalcolaN uses.
    ''' </summary>
    Private Shared ReadOnly NOMI As String() = { _
        "resistenza a compressione uniassiale della roccia intatta", _
        "indice point load misurato perpendicolarmente alla discontinuità principale", _
        "indice point load misurato parallelamente alla discontinuità principale", _
        "velocità sismica delle onde longitudinali", _
        "velocità sismica di riferimento (roccia intatta) delle onde longitudinali", _
        "inclinazione della discontinuità più sfavorevole", _
        "venute d'acqua", _
        "indice di recupero percentuale modificato", _
        "numero di giunti per m3", _
        "spaziatura delle discontinuità", _
        "proprietà dei giunti"}

    ' Classi di ogni parametro, dalla migliore (coefficiente 5) alla peggiore (coefficiente 1).
    Private Shared ReadOnly CLASSI As String()() = { _
        New String() {"> 250 MPa", "100 - 250 MPa", "50 - 100 MPa", "25 - 50 MPa", "< 25 MPa"}, _
        New String() {"> 10 MPa", "4 - 10 MPa", "2 - 4 MPa", "1 - 2 MPa", "< 1 MPa"}, _
        New String() {"> 10 MPa", "4 - 10 MPa", "2 - 4 MPa", "1 - 2 MPa", "< 1 MPa"}, _
        New String() {"> 5000 m/s", "4000 - 5000 m/s", "3000 - 4000 m/s", "2000 - 3000 m/s", "< 2000 m/s"}, _
        New String() {"> 6000 m/s", "5000 - 6000 m/s", "4000 - 5000 m/s", "3000 - 4000 m/s", "< 3000 m/s"}, _
        New String() {"< 20°", "20° - 35°", "35° - 50°", "50° - 65°", "> 65°"}, _
        New String() {"assenti (asciutto)", "umido", "bagnato", "stillicidio", "flusso continuo"}, _
        New String() {"90 - 100 %", "75 - 90 %", "50 - 75 %", "25 - 50 %", "< 25 %"}, _
        New String() {"< 3", "3 - 10", "10 - 20", "20 - 30", "> 30"}, _
        New String() {"> 2 m", "0.6 - 2 m", "0.2 - 0.6 m", "60 - 200 mm", "< 60 mm"}, _
        New String() {"molto scabri, chiusi", "scabri, apertura < 1 mm", "lisci, apertura < 1 mm", "riempimento < 5 mm", "riempimento soffice > 5 mm"}}

    ''' <summary>
    ''' Eleven combo boxes, indexed 0 to 10 like NOMI and CLASSI, created in the constructor rather
    ''' than by a designer.
    ''' </summary>
    Friend cmb_par(10) As ComboBox
    Friend WithEvents cb_rmrc As CheckBox
    Friend WithEvents bt_calcola As Button
    Friend WithEvents bt_azzera As Button
    Friend WithEvents bt_annulla As Button
    Friend lb_risultato As Label

    Public Sub New()
        Me.SuspendLayout()
        Dim y As Integer = 10
        For i As Integer = 0 To 10
            ' The headings go before indices 0 and 5 so that the on-screen groups match the i < 5
            ' test in CalcolaN.
            If i = 0 OrElse i = 5 Then
                Dim tg As New Label With {.AutoSize = True, .Location = New Point(10, y), .Font = New Font("Arial", 8.25!, FontStyle.Bold), _
                                          .Text = If(i = 0, "Proprietà geomeccaniche (almeno tre)", "Proprietà geologico - ingegneristiche (almeno tre)")}
                Me.Controls.Add(tg)
                y += 20
            End If
            Me.Controls.Add(New Label With {.Location = New Point(10, y + 3), .Size = New Size(420, 16), .Text = (i + 1).ToString & ". " & NOMI(i)})
            cmb_par(i) = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(436, y), .Size = New Size(200, 21)}
            ' Item 0 means "no class", so item k + 1 shows CLASSI(i)(k) with coefficient 5 - k. A
            ' SelectedIndex of k therefore stands for coefficient 6 - k: index 1 is 5 and index 5
            ' is 1.
            cmb_par(i).Items.Add("- non attribuito -")
            For k As Integer = 0 To 4
                cmb_par(i).Items.Add(String.Format("{0}  [{1}]", CLASSI(i)(k), 5 - k))
            Next k
            Me.Controls.Add(cmb_par(i))
            y += 25
        Next i
        cb_rmrc = New CheckBox With {.AutoSize = True, .Location = New Point(10, y + 6), .Text = "correlazione con RMRc: calcola coesione, angolo di attrito e modulo elastico"}
        lb_risultato = New Label With {.BorderStyle = BorderStyle.Fixed3D, .Location = New Point(10, y + 32), .Size = New Size(626, 36)}
        y += 76
        bt_calcola = New Button With {.Text = "Calcola n", .Location = New Point(324, y), .Size = New Size(100, 27)}
        bt_azzera = New Button With {.Text = "Azzera", .Location = New Point(430, y), .Size = New Size(100, 27)}
        ' With CancelButton set, Esc also presses Annulla, and its DialogResult closes the form as
        ' Cancel without touching the jek_ values.
        bt_annulla = New Button With {.Text = "Annulla", .Location = New Point(536, y), .Size = New Size(100, 27), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {cb_rmrc, lb_risultato, bt_calcola, bt_azzera, bt_annulla})
        Me.CancelButton = bt_annulla
        Me.ClientSize = New Size(646, y + 37)
        Me.Font = New Font("Arial", 8.25!)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Classificazione di Jasarevic e Kovacevic - n - RMRc"
        Me.ResumeLayout(False)
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' The order must stay aligned with the writes in bt_calcola_Click, because position i is read
    ''' back into cmb_par(i).
    ''' </summary>
    Private Function Coefficienti() As Integer()
        Return New Integer() {jek_1, jek_2, jek_3, jek_4, jek_5, jek_6, jek_7, jek_8, jek_9, jek_10, jek_11}
    End Function

    Private Sub classif_JeK_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim c() As Integer = Coefficienti()
        For i As Integer = 0 To 10
            ' Il coefficiente 5 è la prima classe della lista, 0 nessuna classe.
            cmb_par(i).SelectedIndex = If(c(i) >= 1 AndAlso c(i) <= 5, 6 - c(i), 0)
        Next i
        cb_rmrc.Checked = jek_rmrc_ok
        ' The label is filled only when a previous calculation was stored, so a fresh form opens
        ' with an empty result.
        If jek_compilato Then lb_risultato.Text = TestoRisultato()
    End Sub

    ''' <summary>
    ''' Builds the result from the stored jek_ values rather than the controls. The correlation part
    ''' appears only when jek_rmrc_ok is set.
    ''' </summary>
    Private Function TestoRisultato() As String
        Dim t As String = String.Format("n = {0:N2}", jek_calcolato)
        If jek_rmrc_ok Then t &= String.Format(" ; RMRc = {0:N2} ; c = {1:N2} kPa ; phi = {2:N2}° ; E = {3:N2} MPa", jek_rmrc, jek_coe, jek_phi, jek_E)
        Return t
    End Function

    ''' <summary>
    ''' Indice n dai coefficienti (0 = non attribuito); Double.NaN se mancano tre coefficienti in
    ''' uno dei due gruppi.
    ''' </summary>
    Public Shared Function CalcolaN(ByVal c() As Integer) As Double
        ' Only positive coefficients count; ng counts indices 0 to 4 and ni counts 5 to 10. The
        ' array needs at least 11 elements.
        Dim ng As Integer = 0, ni As Integer = 0, s As Integer = 0
        For i As Integer = 0 To 10
            If c(i) > 0 Then
                s += c(i)
                If i < 5 Then ng += 1 Else ni += 1
            End If
        Next i
        ' Once both counts reach 3 the divisor is at least 6, so it is never zero. Example:
        ' {5,4,3,0,0,2,2,3,0,0,0} gives s = 19, ng = 3, ni = 3 and n = 19/6 ≈ 3.17.
        If ng < 3 OrElse ni < 3 Then Return Double.NaN
        Return s / CDbl(ng + ni)
    End Function

    Private Sub bt_calcola_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_calcola.Click
        ' In demo mode the form closes before any jek_ value is written.
        If (g_dp.DemoAttiva) Then
            MessageBox.Show("In modalità DEMO è possibile eseguire solamente la Classificazione GSI.", "versione DEMO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        Dim c(10) As Integer
        Dim t(10) As String
        For i As Integer = 0 To 10
            Dim k As Integer = cmb_par(i).SelectedIndex
            ' Example: index 2 gives coefficient 4 and text CLASSI(i)(1), "100 - 250 MPa" for
            ' parameter 1.
            c(i) = If(k > 0, 6 - k, 0)
            t(i) = If(k > 0, CLASSI(i)(k - 1) & " (coefficiente " & c(i).ToString & ")", "non attribuito")
        Next i
        Dim n As Double = CalcolaN(c)
        ' On invalid input nothing is stored and the form stays open, so the user can complete the
        ' choices.
        If Double.IsNaN(n) Then
            lb_risultato.Text = "Attribuire almeno tre coefficienti geomeccanici e tre geologico - ingegneristici."
            Exit Sub
        End If
        ' The global values are overwritten only after validation succeeds, so a failed attempt
        ' keeps the earlier classification.
        jek_1 = c(0) : jek_2 = c(1) : jek_3 = c(2) : jek_4 = c(3) : jek_5 = c(4) : jek_6 = c(5)
        jek_7 = c(6) : jek_8 = c(7) : jek_9 = c(8) : jek_10 = c(9) : jek_11 = c(10)
        jek_1_txt = t(0) : jek_2_txt = t(1) : jek_3_txt = t(2) : jek_4_txt = t(3) : jek_5_txt = t(4) : jek_6_txt = t(5)
        jek_7_txt = t(6) : jek_8_txt = t(7) : jek_9_txt = t(8) : jek_10_txt = t(9) : jek_11_txt = t(10)
        jek_calcolato = n
        jek_rmrc_ok = cb_rmrc.Checked
        If jek_rmrc_ok Then
            ' With n between 1 and 5, RMRc runs from 10 to 90. Example: n = 3 gives RMRc = 50, c =
            ' 250 kPa, phi = 30° and E = 1000 × 10^1 = 10000 MPa.
            jek_rmrc = 20.0 * n - 10.0
            jek_coe = 5.0 * jek_rmrc
            jek_phi = 0.5 * jek_rmrc + 5.0
            jek_E = 1000.0 * Math.Pow(10.0, (jek_rmrc - 10.0) / 40.0)
        Else
            ' Zeroing the values keeps correlation results from an earlier run from being stored
            ' beside an n computed without them.
            jek_rmrc = 0 : jek_coe = 0 : jek_phi = 0 : jek_E = 0
        End If
        jek_compilato = True
        lb_risultato.Text = TestoRisultato()
        ' Setting the DialogResult to OK tells the caller that new values were stored. The label
        ' text set just before is shown again by the Load handler the next time the form opens.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub bt_azzera_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_azzera.Click
        ' After ResetDatiJeK the controls are brought back to the "not assigned" state by hand.
        ' The form stays open.
        ResetDatiJeK()
        For i As Integer = 0 To 10
            cmb_par(i).SelectedIndex = 0
        Next i
        cb_rmrc.Checked = False
        lb_risultato.Text = String.Empty
    End Sub

End Class
