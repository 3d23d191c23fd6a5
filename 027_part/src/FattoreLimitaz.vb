''' <summary>
''' Fattore di limitazione ψ del combustibile selezionato (com_cselez), secondo il D.M. 09 Marzo
''' 2007: 0 per i materiali in contenitori progettati per resistere al fuoco, 0.85 per quelli in
''' contenitori non combustibili non progettati per resistere al fuoco, 1 in tutti gli altri casi.
''' </summary>
Public Class FattoreLimitaz
    Private Sub FattoreLimitaz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Come in FattorePartecipaz: solo i valori esatti del decreto selezionano un pulsante.
        Select Case com_climit(com_cselez)
            Case 0
                rb_resist.Checked = True
            Case 0.85
                rb_noncomb.Checked = True
            Case 1
                rb_altro.Checked = True
        End Select
        AggiornaEtichette()

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub AggiornaEtichette()
        lb_resist.Enabled = rb_resist.Checked
        lb_noncomb.Enabled = rb_noncomb.Checked
        lb_altro.Enabled = rb_altro.Checked
    End Sub

    ''' <summary>
    ''' Il fattore è scritto nel combustibile selezionato appena il pulsante è scelto, come in
    ''' FattorePartecipaz.
    ''' </summary>
    Private Sub rb_resist_CheckedChanged(sender As Object, e As EventArgs) Handles rb_resist.CheckedChanged
        If rb_resist.Checked Then com_climit(com_cselez) = 0
        AggiornaEtichette()
    End Sub

    Private Sub rb_noncomb_CheckedChanged(sender As Object, e As EventArgs) Handles rb_noncomb.CheckedChanged
        If rb_noncomb.Checked Then com_climit(com_cselez) = 0.85
        AggiornaEtichette()
    End Sub

    Private Sub rb_altro_CheckedChanged(sender As Object, e As EventArgs) Handles rb_altro.CheckedChanged
        If rb_altro.Checked Then com_climit(com_cselez) = 1
        AggiornaEtichette()
    End Sub

    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles c_ok.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
