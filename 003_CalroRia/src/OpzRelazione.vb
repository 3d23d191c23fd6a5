' Dialog that edits the seven shared flags rel_1 to rel_7 through the checkboxes cb_1 to cb_7. On
' Load, AssegnaValori copies the flags into the boxes. The confirm button copies the boxes back
' into the flags and sets DialogResult to OK.
Imports System.Windows.Forms
Public Class OpzRelazione

    Private Sub btn_datiGen_confEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_datiGen_confEsci.Click
        ' Every flag is cleared first and then set from its checkbox, so each rel_N ends equal to
        ' cb_N.Checked.
        rel_1 = False
        rel_2 = False
        rel_3 = False
        rel_4 = False
        rel_5 = False
        rel_6 = False
        rel_7 = False
        If cb_1.Checked = True Then rel_1 = True
        If cb_2.Checked = True Then rel_2 = True
        If cb_3.Checked = True Then rel_3 = True
        If cb_4.Checked = True Then rel_4 = True
        If cb_5.Checked = True Then rel_5 = True
        If cb_6.Checked = True Then rel_6 = True
        If cb_7.Checked = True Then rel_7 = True
        ' Setting DialogResult closes a form opened with ShowDialog and lets the caller read OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Reverse of the confirm handler: clears all boxes, then checks each box whose flag is True,
    ''' so the dialog opens showing the current flags.
    ''' </summary>
    Sub AssegnaValori()
        cb_1.Checked = False
        cb_2.Checked = False
        cb_3.Checked = False
        cb_4.Checked = False
        cb_5.Checked = False
        cb_6.Checked = False
        cb_7.Checked = False
        If rel_1 = True Then cb_1.Checked = True
        If rel_2 = True Then cb_2.Checked = True
        If rel_3 = True Then cb_3.Checked = True
        If rel_4 = True Then cb_4.Checked = True
        If rel_5 = True Then cb_5.Checked = True
        If rel_6 = True Then cb_6.Checked = True
        If rel_7 = True Then cb_7.Checked = True
    End Sub

    ''' <summary>
    ''' Performs the same checkbox-to-flag copy as the confirm handler but leaves DialogResult
    ''' unchanged, so the form stays open.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rel_1 = False
        rel_2 = False
        rel_3 = False
        rel_4 = False
        rel_5 = False
        rel_6 = False
        rel_7 = False
        If cb_1.Checked = True Then rel_1 = True
        If cb_2.Checked = True Then rel_2 = True
        If cb_3.Checked = True Then rel_3 = True
        If cb_4.Checked = True Then rel_4 = True
        If cb_5.Checked = True Then rel_5 = True
        If cb_6.Checked = True Then rel_6 = True
        If cb_7.Checked = True Then rel_7 = True
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the form's controls already exist when
        ' MideVan.WGui.ScalaFontDpi receives the form and 96.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub
    Private Sub OpzRelazione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AssegnaValori()
    End Sub


End Class
