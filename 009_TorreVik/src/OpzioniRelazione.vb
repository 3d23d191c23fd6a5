' A dialog for editing the report options held in global parameter set 1 of g_dp. The constructor
' keeps a copy of that set, ParLeggi fills the controls from it, and ParScrivi writes the controls
' back and saves the set. Reset loads the defaults into the live set and refills the controls. Any
' close that does not go through OK copies the kept set back, so only OK leaves changes in place.
Imports MideVan.OIS01.AccessoDati

Namespace TorreVik
Public Class OpzioniRelazione
    ''' <summary>
    ''' True until the constructor has finished filling the controls.
    ''' </summary>
    Dim m_DisattivaEvento As Boolean = True
    Dim m_p1 As MideVan.PrmParametri

    Sub New()
        InitializeComponent()
        ' Snapshot of the set taken before any change; Cancel and FormClosing copy it back to undo
        ' edits.
        m_p1 = g_dp.ParGlo(1).Clone
        ParLeggi()
        m_DisattivaEvento = False
        ' Must come after ParLeggi, because the language methods overwrite the three items of
        ' c_is0 by index and would fail on an empty list.
        AggiornaLingua(False)
    End Sub

    Sub AggiornaLingua(ByVal forza As Boolean)
        ' The compare ignores case. With forza False, a non-English code leaves the current texts
        ' unchanged, which is what both the constructor and reset ask for.
        If String.Compare(g_dp.CodiceLingua, "en", True) = 0 Then
            ' Inglese
            AggiornaLinguaEn()
        Else
            ' Italiano
            If forza Then AggiornaLinguaIt()
        End If
    End Sub

    Private Sub AggiornaLinguaIt()
        Me.GroupBox1.Text = "Generale"
        Me.Label8.Text = "Lingua"
        Me.Label7.Text = "Tipo carattere"
        Me.Label6.Text = "Altezza carattere per le didascalie"
        Me.Label5.Text = "Altezza carattere per le tabelle numeriche"
        Me.Label4.Text = "Altezza carattere per i paragrafi"
        Me.Label3.Text = "Massima altezza in cm di un'immagine"
        Me.Label2.Text = "Massima larghezza in cm di un'immagine"
        Me.Label1.Text = "Massima dimensione in pixel di un'immagine"
        c_is0.Items.Item(0) = "Automatico"
        c_is0.Items.Item(1) = "Italiano"
        c_is0.Items.Item(2) = "English"
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_re.Text = "    Reimposta"
        Me.Text = "Opzioni Relazione"
    End Sub

    Private Sub AggiornaLinguaEn()
        Me.GroupBox1.Text = "General"
        Me.Label8.Text = "Language"
        Me.Label7.Text = "Font type"
        Me.Label6.Text = "Character height, image caption"
        Me.Label5.Text = "Character height, table"
        Me.Label4.Text = "Character height, paragraph"
        Me.Label3.Text = "Max heigth of images, in cm"
        Me.Label2.Text = "Max width of images, in cm"
        Me.Label1.Text = "Max sixe of images, in pixel"
        c_is0.Items.Item(0) = "Automatic"
        c_is0.Items.Item(1) = "Italiano"
        c_is0.Items.Item(2) = "English"
        Me.c_bt_canc.Text = "    Cancel"
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_re.Text = "    Reset"
        Me.Text = "Report options"
    End Sub

    Private Sub ParLeggi()
        c_i3.Value = g_dp.Parglo(1).ParInteger(3)
        Me.c_d0.Value = g_dp.Parglo(1).ParDouble(0)
        Me.c_d1.Value = g_dp.Parglo(1).ParDouble(1)
        Me.c_i0.Value = g_dp.Parglo(1).ParInteger(0)
        Me.c_i1.Value = g_dp.Parglo(1).ParInteger(1)
        Me.c_i2.Value = g_dp.Parglo(1).ParInteger(2)

        ' Popola elenco dei tipi carattere.
        Me.c_s0.BeginUpdate()
        Me.c_s0.Items.Clear()
        Dim fam As System.Drawing.FontFamily()
        Dim f As System.Drawing.Text.InstalledFontCollection = New System.Drawing.Text.InstalledFontCollection()
        fam = f.Families
        Dim i As Integer
        Dim ff As System.Drawing.FontFamily
        For Each ff In fam
            Me.c_s0.Items.Add(ff.Name)
        Next
        f.Dispose()
        ' Seleziona elemento
        i = Me.c_s0.Items.IndexOf(g_dp.Parglo(1).ParString(0))
        If i >= 0 Then Me.c_s0.SelectedIndex = i
        Me.c_s0.EndUpdate()

        Me.c_is0.BeginUpdate()
        Me.c_is0.Items.Clear()
        Me.c_is0.Items.Add("Automatico")
        Me.c_is0.Items.Add("Italiano")
        Me.c_is0.Items.Add("English")
        ' The stored index picks an item by position (0 automatic, 1 Italian, 2 English), so it
        ' must fall within these three items.
        Me.c_is0.SelectedIndex = g_dp.Parglo(1).ParIndiceStringa(0)
        Me.c_is0.EndUpdate()
    End Sub

    Private Sub ParScrivi()
        g_dp.Parglo(1).ParInteger(3) = c_i3.Value
        g_dp.Parglo(1).ParDouble(0) = Me.c_d0.Value
        g_dp.Parglo(1).ParDouble(1) = Me.c_d1.Value
        g_dp.Parglo(1).ParInteger(0) = Me.c_i0.Value
        g_dp.Parglo(1).ParInteger(1) = Me.c_i1.Value
        g_dp.Parglo(1).ParInteger(2) = Me.c_i2.Value

        ' With no selection, the stored font name is kept rather than cleared.
        If Me.c_s0.SelectedItem IsNot Nothing Then
            g_dp.Parglo(1).ParString(0) = Me.c_s0.SelectedItem.ToString
        End If

        g_dp.Parglo(1).ParIndiceStringa(0) = Me.c_is0.SelectedIndex

        Try
            ' If saving fails, the message is shown and the edited values remain in the live set.
            g_dp.SalvaParametriGlobali(1, Nothing)
        Catch ex As Exception
            System.Windows.Forms.MessageBox. _
                Show(ex.Message, MideVan03.Direttori.titoloprog, _
                     MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub c_bt_re_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_re.Click
        ' Reset writes the defaults straight into the global parameters, not only into the
        ' controls. Closing without OK undoes this.
        g_dp.Parglo(1).Reimposta()
        ParLeggi()
        ' Refreshes the option texts that ParLeggi has just reset to the Italian labels.
        AggiornaLingua(False)
    End Sub

    Private Sub c_bt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_ok.Click
        ParScrivi()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_bt_canc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_bt_canc.Click
        ' Restores the snapshot before closing. FormClosing then does the same again, which
        ' changes nothing further.
        g_dp.Parglo(1).Copia(m_p1)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OpzioniRelazione_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Also covers closing from the title bar. The OK handler sets DialogResult before Close,
        ' so its changes are not undone here.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then g_dp.Parglo(1).Copia(m_p1)
    End Sub

End Class
End Namespace
