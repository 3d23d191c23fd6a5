''' <summary>
''' Collects stress triples (My, Mz, N) typed by hand and appends them to arrays held outside the
''' class, indexed by the shared count DI1_numTern. On load it labels the inputs for the three
''' Pressoflessione_retta section types. If DI1_numgru is non-zero it fills the inputs from
''' m_val1..m_val3, and it lists the triples stored so far. The insert button validates and parses
''' all three fields, stores the triple at the current count and raises the count. The other buttons
''' close the form with OK, Cancel or Retry, or reset the count to zero. m_val1..m_val3 are read
''' only at load, so they must be set before the form is shown.
''' </summary>
Public Class Inserimento_Soll

    Public m_val1, m_val2, m_val3 As Double

    Public Sub New()

        InitializeComponent()

        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    Public Sub testo_ins_soll()

        ' Only these three DI1_tipsez values set the captions; for any other type the labels keep
        ' their designer text.
        If (DI1_tipsez = "Pressoflessione_retta_totali" Or DI1_tipsez = "Pressoflessione_retta_freddo" Or DI1_tipsez = "Pressoflessione_retta_caldo") Then

            txt_val1_soll.Text = "My [daNcm]"
            txt_val2_soll.Text = "Mz [daNcm]"
            txt_val3_soll.Text = "N [daN]"

        End If

    End Sub

    Private Sub Inserimento_Soll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'messaggio su tipo sollecitazioni
        testo_ins_soll()

        'stampo solo se è selezionato un campo del diagramma
        If DI1_numgru <> 0 Then
            ' N2 gives two decimals with the culture's group separator, e.g. 1234.5 shows as
            ' 1,234.50 under an English culture.
            txt_val1_soll_.Text = String.Format("{0:N2}", m_val1)
            txt_val2_soll_.Text = String.Format("{0:N2}", m_val2)
            txt_val3_soll_.Text = String.Format("{0:N2}", m_val3)
        Else
            txt_val1_soll_.Text = ""
            txt_val2_soll_.Text = ""
            txt_val3_soll_.Text = ""


        End If


        If (DI1_tipsez = "Pressoflessione_retta_totali" Or DI1_tipsez = "Pressoflessione_retta_freddo" Or DI1_tipsez = "Pressoflessione_retta_caldo") Then

            ' With My read-only, the inserted My is whatever load put there: the formatted m_val1,
            ' or an empty field, which the insert button then rejects.
            txt_val1_soll_.ReadOnly = True

        End If


        'stampo le terne inserite
        txt_terneIns.Text = ""

        For a As Integer = 0 To DI1_numTern - 1

            ' The letter comes from the index, so triple 0 shows as -A- and triple 2 as -C-;
            ' unlike the insert button, this listing does not depend on the section type.
            txt_terneIns.Text = txt_terneIns.Text & "Terna inserita :" & ControlChars.NewLine & _
                            "-" & Chr(Asc("A") + a) & "-" & ControlChars.NewLine & " My = " & _
                                DI1_val1ter(a) & ControlChars.NewLine & _
                                " Mz = " & DI1_val2ter(a) & ControlChars.NewLine & _
                                " N = " & DI1_val3ter(a) & ControlChars.NewLine

        Next


    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim err As Boolean

        'non ci sono campi inseriti: return
        If DI1_numgru = 0 Then

            Return

        End If


        err = False


        'val 1
        If txt_val1_soll_.Text.Length > 0 Then

            val1_txt = txt_val1_soll_.Text

        Else

            err = True

            MessageBox.Show("Inserire valori corretti.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return

        End If

        'val 2
        If txt_val2_soll_.Text.Length > 0 Then

            val2_txt = txt_val2_soll_.Text

        Else

            err = True

            MessageBox.Show("Inserire valori corretti.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return

        End If

        'val 3
        If txt_val3_soll_.Text.Length > 0 Then

            val3_txt = txt_val3_soll_.Text

        Else

            err = True

            MessageBox.Show("Inserire valori corretti.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return

        End If


        Try

            ' Double.Parse follows the current culture's decimal and group separators; if any of
            ' the three parses fails, no triple is stored.
            val1_num = Double.Parse(val1_txt)
            val2_num = Double.Parse(val2_txt)
            val3_num = Double.Parse(val3_txt)

        Catch ex As Exception

            MessageBox.Show("Inserire valori corretti.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return

        End Try


        'controllo sui valori inseriti
        If Not (Double.IsNaN(val1_num) Or Double.IsInfinity(val1_num) Or Double.IsNaN(val2_num) Or Double.IsInfinity(val2_num) Or _
            Double.IsNaN(val3_num) Or Double.IsInfinity(val3_num)) Then

        Else

            ' Reached when any parsed value is NaN or infinite, which Double.Parse can yield from
            ' the culture's NaN or infinity symbols; nothing is stored.
            MessageBox.Show("Inserire valori corretti.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return

        End If



        'inserire terne
        DI1_val1ter(DI1_numTern) = val1_num
        ' The triple is written at index DI1_numTern before the count is raised, so with two
        ' stored (indexes 0 and 1) the new one lands at 2 and the count becomes 3.
        DI1_val2ter(DI1_numTern) = val2_num
        DI1_val3ter(DI1_numTern) = val3_num

        'aggiungo 1 a numero di terne inserite

        DI1_numTern = DI1_numTern + 1


        'stampo le terne inserite
        txt_terneIns.Text = ""


        ' After an insert the list is rebuilt only for the three Pressoflessione_retta types; for
        ' other types it stays empty even though the triple was stored.
        If (DI1_tipsez = "Pressoflessione_retta_totali" Or DI1_tipsez = "Pressoflessione_retta_freddo" Or DI1_tipsez = "Pressoflessione_retta_caldo") Then


            For a As Integer = 0 To DI1_numTern - 1

                txt_terneIns.Text = txt_terneIns.Text & "Terna inserita :" & ControlChars.NewLine & _
                    "-" & Chr(Asc("A") + a) & "-" & ControlChars.NewLine & " My = " & _
                    DI1_val1ter(a) & ControlChars.NewLine & _
                    " Mz = " & DI1_val2ter(a) & ControlChars.NewLine & _
                    " N = " & DI1_val3ter(a) & ControlChars.NewLine

            Next

        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()


    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()


    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim res1 As DialogResult


        'elimina tutte le terne inserite
        If Not DI1_numgru = 0 And Not DI1_numTern = 0 Then

            ' Asked only when a diagram field is selected and at least one triple exists.
            res1 = MessageBox.Show("Eliminare tutte le terne di sollecitazione inserite manualmente?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

            If res1 = Windows.Forms.DialogResult.Yes Then

                ' Only the count is reset; the old values stay in the arrays until later inserts
                ' overwrite them, and every listing stops at DI1_numTern - 1.
                DI1_numTern = 0

                ' Closes with OK, the same result as the confirm button.
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

                'elimino dal form il rimando alle terne inserite
                txt_terneIns.Text = ""


            End If

        End If


    End Sub


End Class
