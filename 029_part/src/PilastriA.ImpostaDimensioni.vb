' Lays out the pillar form in one of two sizes and prepares it on load, placing controls at design
' coordinates rescaled to the current font. Load takes a backup, sets b_eventoff while sizing and
' refreshing controls, then clears it. With pilA_nrlati equal to 2 it disables the resistance and
' dimension calculation options. Controls unused by a layout are parked at 10000,10000 instead of
' being hidden.
Partial Public Class PilastriA
    Inherits System.Windows.Forms.Form

    Private Sub PilastriA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        backup_crea()

        b_eventoff = True 'evita sub cambiamento componenti

        ImpostaDimensioni(True)

        AggiornaControlli_1()

        If pilA_nrlati = 2 Then
            rb_calcola_resist.Enabled = False
            gb_calcola_resist.Enabled = False
            rb_calcola_dimensioni.Enabled = False
            gb_calcola_dimensioni.Enabled = False
        End If

        ' Cleared only after all setup, so later user edits run the change handlers again.
        b_eventoff = False

    End Sub

    Public Sub ImpostaDimensioni(ByVal piccolo As Boolean)

        ' The compact layout shows Formula; the wide layout puts Tabella in Formula's slot and
        ' adds barra and RelazioneFormula.
        If piccolo Then
            Me.Size = New Size(Scala(525, 610))
            barra.Location = New Point(10000, 10000)
            Annulla.Location = Scala(399, 540)
            Conferma.Location = Scala(286, 540)
            Relazione.Location = Scala(173, 540)
            Formula.Location = Scala(428, 433)
            RelazioneFormula.Location = New Point(10000, 10000)
            Tabella.Location = New Point(10000, 10000)
        Else
            Me.Size = New Size(Scala(855, 610))

            barra.Location = Scala(517, 13)
            Annulla.Location = Scala(736, 540)
            Conferma.Location = Scala(623, 540)
            Relazione.Location = Scala(397, 540)
            RelazioneFormula.Location = Scala(510, 540)
            Tabella.Location = Scala(428, 433)
            Formula.Location = New Point(10000, 10000)
        End If
    End Sub

    ''' <summary>
    ''' Misure e posizioni del progetto (carattere di 7x16 pixel) scalate come il designer ha
    ''' scalato i controlli al carattere di questa macchina (su Mono 8x14).
    ''' </summary>
    Private Function Scala(ByVal x As Integer, ByVal y As Integer) As Point
        ' With font dimensions 8x14, Scala(525, 610) gives 525*8/7 = 600 and 610*14/16 = 533.75,
        ' which CInt rounds to 534.
        Return New Point(CInt(x * CurrentAutoScaleDimensions.Width / 7), CInt(y * CurrentAutoScaleDimensions.Height / 16))
    End Function

End Class
