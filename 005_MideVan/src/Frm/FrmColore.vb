''' <summary>
''' Finestra di scelta di un colore: la tavolozza di CtrColore e i pulsanti Conferma e Annulla.
''' ColColore è il colore mostrato all'apertura e, dopo Conferma (DialogResult OK), quello scelto.
''' </summary>
Public Class FrmColore
    Inherits System.Windows.Forms.Form

    Private WithEvents c_col As CtrColore
    Private WithEvents btn_conf As Button
    Private WithEvents btn_annulla As Button

    Public Sub New()
        c_col = New CtrColore()
        btn_conf = New Button()
        btn_annulla = New Button()
        Me.SuspendLayout()
        c_col.Location = New Point(12, 12)
        btn_conf.Text = "Conferma"
        btn_conf.Size = New Size(85, 29)
        ' The buttons are placed from the palette's right and bottom edges. For c_col.Right = 300,
        ' Conferma starts at x 124 (300 − 170 − 6) and Annulla at x 215, so Annulla ends flush
        ' with the palette.
        btn_conf.Location = New Point(c_col.Right - 2 * btn_conf.Width - 6, c_col.Bottom + 10)
        btn_annulla.Text = "Annulla"
        btn_annulla.Size = btn_conf.Size
        btn_annulla.Location = New Point(c_col.Right - btn_annulla.Width, btn_conf.Top)
        btn_annulla.DialogResult = DialogResult.Cancel
        Me.Controls.Add(c_col)
        Me.Controls.Add(btn_conf)
        Me.Controls.Add(btn_annulla)
        Me.AcceptButton = btn_conf
        Me.CancelButton = btn_annulla
        ' The client area wraps the palette and the buttons with a 12-pixel margin on the right
        ' and at the bottom.
        Me.ClientSize = New Size(c_col.Right + 12, btn_conf.Bottom + 12)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Colore"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Colore scelto.</summary>
    Public Property ColColore() As Color
        Get
            ' The colour is read from and written to the palette itself, so set it before
            ' ShowDialog to show the initial colour.
            Return c_col.ColColore
        End Get
        Set(ByVal value As Color)
            c_col.ColColore = value
        End Set
    End Property

    ''' <summary>
    ''' Annulla closes the form through its own DialogResult, but Conferma has none, so this handler
    ''' sets OK and closes.
    ''' </summary>
    Private Sub btn_conf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_conf.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
