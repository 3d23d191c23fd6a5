Imports System.ComponentModel

''' <summary>
''' Scelta di un colore: una tavolozza di colori e un pulsante per gli altri colori. Un click
''' su un colore lo rende ColColore e genera ISColoreClick.
''' </summary>
<DefaultEvent("ISColoreClick")> _
Public Class CtrColore
    Inherits UserControl

    Public Event ISColoreClick(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Sixteen fixed colors. Each becomes a button, and its BackColor is the value returned when
    ''' that button is clicked.
    ''' </summary>
    Private Shared ReadOnly s_tav As Color() = { _
        Color.Black, Color.FromArgb(127, 127, 127), Color.Maroon, Color.Olive, Color.Green, Color.Teal, Color.Navy, Color.Purple, _
        Color.White, Color.Silver, Color.Red, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Magenta}

    Private ReadOnly c_tav As FlowLayoutPanel
    Private ReadOnly c_att As Label
    Private WithEvents c_alt As Button
    Private m_col As Color = Color.Black

    Public Sub New()
        c_tav = New FlowLayoutPanel()
        c_att = New Label()
        c_alt = New Button()
        Me.SuspendLayout()
        c_tav.Dock = DockStyle.Fill
        For Each c As Color In s_tav
            Dim b As New Button()
            b.FlatStyle = FlatStyle.Flat
            b.BackColor = c
            b.Size = New Size(22, 22)
            b.Margin = New Padding(2)
            ' Every palette button shares one handler, which reads the chosen color back from the
            ' button's BackColor.
            AddHandler b.Click, AddressOf Tavolozza_Click
            c_tav.Controls.Add(b)
        Next
        c_att.Dock = DockStyle.Left
        c_att.Width = 40
        c_att.BorderStyle = BorderStyle.FixedSingle
        c_att.BackColor = m_col
        c_alt.Dock = DockStyle.Bottom
        c_alt.Text = "Altri colori..."
        ' c_alt is added last, so it is docked first at the bottom. Then c_att takes the left side
        ' and c_tav fills the rest.
        Me.Controls.Add(c_tav)
        Me.Controls.Add(c_att)
        Me.Controls.Add(c_alt)
        Me.Size = New Size(234, 100)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Colore scelto.</summary>
    Public Property ColColore() As Color
        Get
            Return m_col
        End Get
        Set(ByVal value As Color)
            m_col = value
            ' Keeps the preview label in step with the value. Setting from code raises no event;
            ' only Scegli does.
            c_att.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Single path for both the palette and the dialog: the value is stored first, so handlers of
    ''' ISColoreClick already read the new ColColore.
    ''' </summary>
    Private Sub Scegli(ByVal c As Color)
        ColColore = c
        RaiseEvent ISColoreClick(Me, EventArgs.Empty)
    End Sub

    Private Sub Tavolozza_Click(ByVal sender As Object, ByVal e As EventArgs)
        Scegli(CType(sender, Control).BackColor)
    End Sub

    Private Sub c_alt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_alt.Click
        ' The dialog opens on the current color and is disposed at the end. If it is cancelled,
        ' the color stays unchanged and no event is raised.
        Using dlg As New ColorDialog()
            dlg.Color = m_col
            If dlg.ShowDialog(Me) = DialogResult.OK Then Scegli(dlg.Color)
        End Using
    End Sub

End Class
