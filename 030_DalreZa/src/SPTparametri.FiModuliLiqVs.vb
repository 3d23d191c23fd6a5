' Shows explanatory Italian text for each soil correlation when the mouse hovers over its
' selector, and marks that selector with a translucent green background. The selectors fall into
' groups: friction angle, Young's modulus, undrained modulus, shear modulus, undrained cohesion,
' oedometric modulus, liquefaction resistance and S-wave velocity. Each group has one description
' box, and each hover handler clears the highlight on the others it lists, so only one selector
' per group looks active. The same form also checks the peak acceleration and magnitude typed by
' the user and copies valid values into the shared fields gs_liq_amax and gs_liq_magn; leaving a
' box rewrites it from the stored value. Three buttons open modal dialogs, and only the
' geological-age dialog writes back shared state, setting gs_spt_eta when it closes with OK.
Partial Public Class SPTparametri
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friction-angle selectors share txt_fi as their description box. Every handler in this group
    ''' assigns a colour to all thirteen selectors, so the outcome depends only on which selector
    ''' was hovered last, not on what was highlighted before. Adding a new selector to the group
    ''' means adding a reset line to every one of these handlers; otherwise its highlight would stay
    ''' after the mouse moves on.
    ''' </summary>
    Private Sub Fi_ShifukJNR_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_ShifukJNR.MouseHover

        '..FI
        Me.txt_fi.Text = "SHIOI & FUKUNI Japanese National Railway (1982)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per tutti i tipi di suolo e l’angolo è funzione del numero di colpi."
        ' Color.FromName("Transparent") yields the named transparent colour, so a non-hovered
        ' selector shows its parent's background instead of a solid fill.
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        ' FromArgb takes alpha first: 155 of 255 makes the light green (150, 255, 150) partly
        ' see-through, so the selector's caption stays readable under the highlight.
        Fi_ShifukJNR.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub
    ''' <summary>
    ''' Identical in structure to the JNR handler above; only the heading text and the highlighted
    ''' control differ, and the two Shioi &amp; Fukuni variants clear each other.
    ''' </summary>
    Private Sub Fi_ShifukRBS_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_ShifukRBS.MouseHover

        '..FI
        Me.txt_fi.Text = "SHIOI & FUKUNI Road Bridge Specification (1982)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per tutti i tipi di suolo e l’angolo è funzione del numero di colpi."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' The text gives depth limits for this correlation (about 8 m above the water table, 15 m
    ''' below it); they are shown to the user only and nothing here checks them.
    ''' </summary>
    Private Sub Fi_OwaIwa_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_OwaIwa.MouseHover

        '..FI
        Me.txt_fi.Text = "OWASAKI & IWASAKI" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per sabbie da medie a ghiaiose e trova le condizioni ottimali a profondità superiori a circa 8 m, nel caso di strati sopra falda, e superiori a 15 m, nel caso di terreni in falda. L’angolo è funzione del numero di colpi."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same hover pattern; the depth limits in the text (about 4 m and 7 m) are shown to the user
    ''' only.
    ''' </summary>
    Private Sub Fi_Sowers_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Sowers.MouseHover

        '..FI
        Me.txt_fi.Text = "SOWERS (1961)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida solo per i terreni sabbiosi e trova le condizioni ottimali a profondità inferiori a circa 4 m, nel caso di strati sopra falda, ed inferiori a 7 m, nel caso di terreni in falda. L’angolo è funzione del numero di colpi."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Unlike most friction-angle texts, this one says the angle also depends on effective
    ''' overburden pressure in kg/cm², so users can tell it needs more than the blow count.
    ''' </summary>
    Private Sub Fi_Malcev_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Malcev.MouseHover

        '..FI
        Me.txt_fi.Text = "MALCEV (1964)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per i terreni sabbiosi e per qualsiasi profondità, tranne che per i primi 2 m sotto il piano campagna. L’angolo è funzione del numero di colpi e della pressione litostatica efficace, valutata in kg/cmq."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' The two Meyerhof selectors differ only by silt content (below or above 5%), so each must
    ''' clear the other's highlight to avoid both looking chosen.
    ''' </summary>
    Private Sub Fi_Meyer1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Meyer1.MouseHover

        '..FI
        Me.txt_fi.Text = "MEYERHOF (1965) - <5% limo" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida solo per i terreni sabbiosi e trova le condizioni ottimali a profondità inferiori a circa 5 m, nel caso di strati sopra falda, ed inferiori a 8 m, nel caso di terreni in falda. L’angolo è funzione del numero di colpi."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromArgb(155, 150, 255, 150)
        Fi_Meyer2.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Counterpart of the Meyer1 handler for silt above 5%, with shallower depth limits (about 3 m
    ''' and 5 m) in the text.
    ''' </summary>
    Private Sub Fi_Meyer2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fi_Meyer2.MouseHover

        '..FI
        Me.txt_fi.Text = "MEYERHOF (1965) - >5% limo" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida solo per i terreni sabbiosi e trova le condizioni ottimali a profondità inferiori a circa 3 m, nel caso di strati sopra falda, ed inferiori a 5 m, nel caso di terreni in falda. L’angolo è funzione del numero di colpi."
        Fi_DeMello.BackColor = Color.FromName("Transparent")
        Fi_Hatanaka.BackColor = Color.FromName("Transparent")
        Fi_Mitchell.BackColor = Color.FromName("Transparent")
        Fi_Peck.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann75.BackColor = Color.FromName("Transparent")
        Fi_Schmertmann78.BackColor = Color.FromName("Transparent")
        Fi_ShifukJNR.BackColor = Color.FromName("Transparent")
        Fi_ShifukRBS.BackColor = Color.FromName("Transparent")
        Fi_OwaIwa.BackColor = Color.FromName("Transparent")
        Fi_Sowers.BackColor = Color.FromName("Transparent")
        Fi_Malcev.BackColor = Color.FromName("Transparent")
        Fi_Meyer1.BackColor = Color.FromName("Transparent")
        Fi_Meyer2.BackColor = Color.FromArgb(155, 150, 255, 150)

    End Sub

    ''' <summary>
    ''' Young's modulus group: eight selectors share txt_e. Here the hovered control is coloured
    ''' first and the other seven are cleared after. The order does not matter, because each line
    ''' touches a different control.
    ''' </summary>
    Private Sub ModE_BeB_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_BeB.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "BURLAND & BURBIDGE (1985)" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida per tutti i tipi di suolo ed il modulo si ricava in funzione del numero di colpi Nspt."
        ModE_BeB.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_Jamiol.BackColor = Color.FromName("Transparent")
        ModE_Stroud.BackColor = Color.FromName("Transparent")
        ModE_Tornaghi.BackColor = Color.FromName("Transparent")
        ModE_Schmert.BackColor = Color.FromName("Transparent")
        ModE_Dapollonia.BackColor = Color.FromName("Transparent")
        ModE_SchMenz.BackColor = Color.FromName("Transparent")
        ModE_webb.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' The text notes that this modulus is tied to stresses of about 25% of failure and depends on
    ''' relative density as well as blow count.
    ''' </summary>
    Private Sub ModE_Jamiol_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_Jamiol.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "JAMIOLKOSKI (1988)" & vbCrLf & vbCrLf & _
                        "Questa correlazione calcola il modulo di Young corrispondente a tensioni dell’ordine del 25% di quelle a rottura in funzione della densità relativa e del numero di colpi."
        ModE_Jamiol.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_BeB.BackColor = Color.FromName("Transparent")
        ModE_Stroud.BackColor = Color.FromName("Transparent")
        ModE_Tornaghi.BackColor = Color.FromName("Transparent")
        ModE_Schmert.BackColor = Color.FromName("Transparent")
        ModE_Dapollonia.BackColor = Color.FromName("Transparent")
        ModE_SchMenz.BackColor = Color.FromName("Transparent")
        ModE_webb.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text limits the correlation to sands, gravels and clays.
    ''' </summary>
    Private Sub ModE_Stroud_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_Stroud.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "STROUD (1989)" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida solo per le sabbie, le ghiaie e le argille. Il modulo elastico è calcolato in funzione del numero di colpi."
        ModE_Stroud.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_BeB.BackColor = Color.FromName("Transparent")
        ModE_Jamiol.BackColor = Color.FromName("Transparent")
        ModE_Tornaghi.BackColor = Color.FromName("Transparent")
        ModE_Schmert.BackColor = Color.FromName("Transparent")
        ModE_Dapollonia.BackColor = Color.FromName("Transparent")
        ModE_SchMenz.BackColor = Color.FromName("Transparent")
        ModE_webb.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the heading's empty parentheses are shown to the user exactly as written.
    ''' </summary>
    Private Sub ModE_Tornaghi_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_Tornaghi.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "TORNAGHI ET AL. ()" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida solo per le sabbie con ghiaia e le sabbie pulite. Il modulo elastico è calcolato in funzione del numero di colpi."
        ModE_Tornaghi.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_BeB.BackColor = Color.FromName("Transparent")
        ModE_Jamiol.BackColor = Color.FromName("Transparent")
        ModE_Stroud.BackColor = Color.FromName("Transparent")
        ModE_Schmert.BackColor = Color.FromName("Transparent")
        ModE_Dapollonia.BackColor = Color.FromName("Transparent")
        ModE_SchMenz.BackColor = Color.FromName("Transparent")
        ModE_webb.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text says the result depends on grain size as well as blow count.
    ''' </summary>
    Private Sub ModE_Schmert_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_Schmert.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "SCHMERTMANN (1978)" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida soltanto per le sabbie. Il modulo elastico è calcolato in funzione del numero di colpi a seconda della granulometria."
        ModE_Schmert.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_BeB.BackColor = Color.FromName("Transparent")
        ModE_Jamiol.BackColor = Color.FromName("Transparent")
        ModE_Stroud.BackColor = Color.FromName("Transparent")
        ModE_Tornaghi.BackColor = Color.FromName("Transparent")
        ModE_Dapollonia.BackColor = Color.FromName("Transparent")
        ModE_SchMenz.BackColor = Color.FromName("Transparent")
        ModE_webb.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text restricts use to gravelly and overconsolidated sands.
    ''' </summary>
    Private Sub ModE_Dapollonia_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_Dapollonia.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "D'APOLLONIA ET AL (1970)" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida soltanto per le sabbie con ghiaia e per le sabbie sovraconsolidate. Il modulo elastico è calcolato in funzione del numero di colpi."
        ModE_Dapollonia.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_BeB.BackColor = Color.FromName("Transparent")
        ModE_Jamiol.BackColor = Color.FromName("Transparent")
        ModE_Stroud.BackColor = Color.FromName("Transparent")
        ModE_Tornaghi.BackColor = Color.FromName("Transparent")
        ModE_Schmert.BackColor = Color.FromName("Transparent")
        ModE_SchMenz.BackColor = Color.FromName("Transparent")
        ModE_webb.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text restricts use to sands below the water table.
    ''' </summary>
    Private Sub ModE_SchMenz_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_SchMenz.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "SCHULTZE E MENZEBACH ()" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida soltanto per le sabbie sotto falda. Il modulo elastico è calcolato in funzione del numero di colpi."
        ModE_SchMenz.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_BeB.BackColor = Color.FromName("Transparent")
        ModE_Jamiol.BackColor = Color.FromName("Transparent")
        ModE_Stroud.BackColor = Color.FromName("Transparent")
        ModE_Tornaghi.BackColor = Color.FromName("Transparent")
        ModE_Schmert.BackColor = Color.FromName("Transparent")
        ModE_Dapollonia.BackColor = Color.FromName("Transparent")
        ModE_webb.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Last of the eight Young's modulus handlers; it clears the other seven it lists.
    ''' </summary>
    Private Sub ModE_webb_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModE_webb.MouseHover

        '..MODULO DI YOUNG
        Me.txt_e.Text = "WEBB ()" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida soltanto per le sabbie sotto falda e per le sabbie con fine plastico. Il modulo elastico è calcolato in funzione del numero di colpi."
        ModE_webb.BackColor = Color.FromArgb(155, 150, 255, 150)
        ModE_BeB.BackColor = Color.FromName("Transparent")
        ModE_Jamiol.BackColor = Color.FromName("Transparent")
        ModE_Stroud.BackColor = Color.FromName("Transparent")
        ModE_Tornaghi.BackColor = Color.FromName("Transparent")
        ModE_Schmert.BackColor = Color.FromName("Transparent")
        ModE_Dapollonia.BackColor = Color.FromName("Transparent")
        ModE_SchMenz.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' The undrained modulus group has a single selector, so there are no sibling highlights to
    ''' clear and it stays green after its first hover.
    ''' </summary>
    Private Sub Eu_Stroud_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Eu_Stroud.MouseHover

        '..MODULO DI YOUNG - non drenato
        Me.txt_eu.Text = "STROUD (1989)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per tutti i tipi di suolo ed il modulo non drenato si ricava in funzione del numero di colpi."
        Eu_Stroud.BackColor = Color.FromArgb(155, 150, 255, 150)

    End Sub

    ''' <summary>
    ''' Shear modulus group: three selectors share txt_g, and each handler clears the other two.
    ''' </summary>
    Private Sub G_Otha_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles G_Otha.MouseHover

        '..MODULO DI TAGLIO
        Me.txt_g.Text = "OTHA & GOTO (1978)" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida solo per le ghiaie e le sabbie. Si deve calcolare un parametro funzione del numero di colpi e della litologia."
        G_Otha.BackColor = Color.FromArgb(155, 150, 255, 150)
        G_OhsaIwa.BackColor = Color.FromName("Transparent")
        G_CrespVan.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text mentions two lithology-dependent constants.
    ''' </summary>
    Private Sub G_OhsaIwa_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles G_OhsaIwa.MouseHover

        '..MODULO DI TAGLIO
        Me.txt_g.Text = "OHSAKI & IWASAKI ()" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida solo per le sabbie pulite e per le sabbie con fine plastico.  Il modulo di taglio è funzione del numero di colpi e di due costanti variabilie a seconda della litologia."
        G_OhsaIwa.BackColor = Color.FromArgb(155, 150, 255, 150)
        G_Otha.BackColor = Color.FromName("Transparent")
        G_CrespVan.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text covers sands in general.
    ''' </summary>
    Private Sub G_CrespVan_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles G_CrespVan.MouseHover

        '..MODULO DI TAGLIO
        Me.txt_g.Text = "CRESPELLANI & VANNUCCHI ()" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida per le sabbie in generale. Il modulo di taglio è funzione del numero di colpi."
        G_CrespVan.BackColor = Color.FromArgb(155, 150, 255, 150)
        G_OhsaIwa.BackColor = Color.FromName("Transparent")
        G_Otha.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Undrained cohesion group: four selectors share txt_cu, and each handler clears the other
    ''' three.
    ''' </summary>
    Private Sub Cu_TerzPeck_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cu_TerzPeck.MouseHover

        '..COESIONE NON DRENATA
        Me.txt_cu.Text = "TERZAGHI & PECK (1948)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per le argille di media plasticità. La coesione non drenata è funzione del numero di colpi."
        Cu_TerzPeck.BackColor = Color.FromArgb(155, 150, 255, 150)
        Cu_DM7.BackColor = Color.FromName("Transparent")
        Cu_Sanglerat.BackColor = Color.FromName("Transparent")
        Cu_ShioFukuni.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text mentions a lithology-dependent constant and covers low to high
    ''' plasticity clays.
    ''' </summary>
    Private Sub Cu_DM7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cu_DM7.MouseHover

        '..COESIONE NON DRENATA
        Me.txt_cu.Text = "DESIGN MANUAL FOR SOIL MECHANICS ()" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per le argille di bassa, media ed alta plasticità. La coesione non drenata è funzione del numero di colpi e di una costante variabile a seconda della litologia."
        Cu_DM7.BackColor = Color.FromArgb(155, 150, 255, 150)
        Cu_TerzPeck.BackColor = Color.FromName("Transparent")
        Cu_Sanglerat.BackColor = Color.FromName("Transparent")
        Cu_ShioFukuni.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text covers medium-plasticity, silty and sandy clays.
    ''' </summary>
    Private Sub Cu_Sanglerat_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cu_Sanglerat.MouseHover

        '..COESIONE NON DRENATA
        Me.txt_cu.Text = "SANGLERAT ()" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per le argille di media plasticità, le argille limose e sabbiose. La coesione non drenata è funzione del numero di colpi e di una costante variabile a seconda della litologia."
        Cu_Sanglerat.BackColor = Color.FromArgb(155, 150, 255, 150)
        Cu_DM7.BackColor = Color.FromName("Transparent")
        Cu_TerzPeck.BackColor = Color.FromName("Transparent")
        Cu_ShioFukuni.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; the text covers medium and high plasticity clays.
    ''' </summary>
    Private Sub Cu_ShioFukuni_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cu_ShioFukuni.MouseHover

        '..COESIONE NON DRENATA
        Me.txt_cu.Text = "SHIOI & FUKUI (1982)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è valida per le argille di media ed alta plasticità. La coesione non drenata è funzione del numero di colpi e di una costante variabile a seconda della litologia."
        Cu_ShioFukuni.BackColor = Color.FromArgb(155, 150, 255, 150)
        Cu_DM7.BackColor = Color.FromName("Transparent")
        Cu_TerzPeck.BackColor = Color.FromName("Transparent")
        Cu_Sanglerat.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Oedometric modulus group: two selectors share txt_m, and each one's handler clears the
    ''' other.
    ''' </summary>
    Private Sub M_Farrent_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_Farrent.MouseHover

        Me.txt_m.Text = "FARRENT (1963)" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida per le sabbie in generale. Il modulo di deformazione edometrico è funzione del numero di colpi."
        M_Farrent.BackColor = Color.FromArgb(155, 150, 255, 150)
        M_MenzMelc.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Counterpart of the Farrent handler; the text adds a lithology-dependent constant.
    ''' </summary>
    Private Sub M_MenzMelc_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_MenzMelc.MouseHover

        Me.txt_m.Text = "MENZEBACH & MALCEV ()" & vbCrLf & vbCrLf & _
                        "Questa correlazione è valida per le sabbie in generale. Il modulo di deformazione edometrico è funzione del numero di colpi e di una costante variabile a seconda della litologia."
        M_MenzMelc.BackColor = Color.FromArgb(155, 150, 255, 150)
        M_Farrent.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Liquefaction group: four selectors share txt_liq. The texts list peak surface acceleration
    ''' and magnitude as inputs, which are the values checked in txt_amax and txt_magn further down.
    ''' </summary>
    Private Sub liq_seedidr_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles liq_seedidr.MouseHover

        '..RESISTENZA ALLA LIQUEFAZIONE
        Me.txt_liq.Text = "SEED & IDRISS (1982)" & vbCrLf & vbCrLf & _
                          "Questa correlazione è funzione del numero di colpi, della granulometria, dell'accelerazione massima in superficie, della magnitudo e della pressione verticale efficace."
        liq_seedidr.BackColor = Color.FromArgb(155, 150, 255, 150)
        liq_iwasaki.BackColor = Color.FromName("Transparent")
        liq_seed.BackColor = Color.FromName("Transparent")
        liq_toki.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern and same input list as the Seed &amp; Idriss text.
    ''' </summary>
    Private Sub liq_iwasaki_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles liq_iwasaki.MouseHover

        '..RESISTENZA ALLA LIQUEFAZIONE
        Me.txt_liq.Text = "IWASAKI & al. (1984)" & vbCrLf & vbCrLf & _
                          "Questa correlazione è funzione del numero di colpi, della granulometria, dell'accelerazione massima in superficie, della magnitudo e della pressione verticale efficace."
        liq_iwasaki.BackColor = Color.FromArgb(155, 150, 255, 150)
        liq_seedidr.BackColor = Color.FromName("Transparent")
        liq_seed.BackColor = Color.FromName("Transparent")
        liq_toki.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; this text names fines percentage where the previous ones name grain size.
    ''' </summary>
    Private Sub liq_seed_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles liq_seed.MouseHover

        '..RESISTENZA ALLA LIQUEFAZIONE
        Me.txt_liq.Text = "SEED & AL. (1985)" & vbCrLf & vbCrLf & _
                          "Questa correlazione è funzione del numero di colpi, della percentuale di fine presente, dell'accelerazione massima in superficie, della magnitudo e della pressione verticale efficace."
        liq_seed.BackColor = Color.FromArgb(155, 150, 255, 150)
        liq_iwasaki.BackColor = Color.FromName("Transparent")
        liq_seedidr.BackColor = Color.FromName("Transparent")
        liq_toki.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Same pattern; this text leaves out effective vertical pressure from its input list.
    ''' </summary>
    Private Sub liq_toki_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles liq_toki.MouseHover

        '..RESISTENZA ALLA LIQUEFAZIONE
        Me.txt_liq.Text = "TOKIMATSU & YOSHIMI (1983)" & vbCrLf & vbCrLf & _
                          "Questa correlazione è funzione del numero di colpi,  della percentuale di fine presente, dell'accelerazione massima in superficie e della magnitudo."
        liq_toki.BackColor = Color.FromArgb(155, 150, 255, 150)
        liq_iwasaki.BackColor = Color.FromName("Transparent")
        liq_seedidr.BackColor = Color.FromName("Transparent")
        liq_seed.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Opens the Liq_seed_idriss form as a modal dialog, placed just to the right of this form.
    ''' </summary>
    Private Sub bt_liq_seed_idriss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_liq_seed_idriss.Click
        Dim ff As DalreZa.Liq_seed_idriss
        ff = New Liq_seed_idriss
        ' Without Manual start position the Location set below would be ignored and the dialog
        ' would be placed by Windows.
        ff.StartPosition = FormStartPosition.Manual
        Dim pos As Point = Me.Location
        ' Point is a structure, so pos is a copy and this form does not move. For example, if this
        ' form is at X=100 and 600 wide, the dialog opens at X=710, at the same Y.
        pos.X = pos.X + 10 + Me.Width
        ff.Location = pos
        ' ShowDialog blocks until the dialog closes. A form shown modally is not disposed when
        ' closed, so the following Dispose frees it.
        ff.ShowDialog(Me)
        ff.Dispose()
    End Sub

    ''' <summary>
    ''' Checks each edit of the peak acceleration box. The box's error mark is cleared first, so
    ''' that once a bad entry is corrected no old message stays.
    ''' </summary>
    Private Sub txt_amax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_amax.TextChanged
        Err.SetError(txt_amax, "")
        Dim ss As Double
        Try
            ' Double.Parse uses the current culture's decimal separator and throws on empty or
            ' non-numeric text. Clearing the box therefore shows the parse message while
            ' gs_liq_amax keeps its last good value.
            ss = Double.Parse(txt_amax.Text)
        Catch ex As Exception
            Err.SetError(txt_amax, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        ' The accepted range is greater than 0 up to and including 1. For example, 0.25 and 1
        ' pass, while 0, -0.1 and 1.2 are rejected with the same message.
        If ss <= 0 Then
            Err.SetError(txt_amax, "Valore non corretto")
            Exit Sub
        End If
        If ss > 1 Then
            Err.SetError(txt_amax, "Valore non corretto")
            Exit Sub
        End If
        ' Only a value that passed both checks reaches the shared field. While the user types,
        ' in-between text such as "0." that fails to parse leaves the previous value in place.
        gs_liq_amax = ss
    End Sub

    ''' <summary>
    ''' When focus leaves, the box is rewritten from the stored value, so rejected text goes back.
    ''' For example, typing "abc" after 0.3 was accepted shows 0.3 again. Setting Text raises
    ''' TextChanged once more, which re-parses that value, and then the error mark is cleared.
    ''' </summary>
    Private Sub txt_amax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_amax.Leave
        txt_amax.Text = gs_liq_amax.ToString
        Err.SetError(txt_amax, "")
    End Sub
    ''' <summary>
    ''' Same checking pattern as the acceleration box, for earthquake magnitude, with the error mark
    ''' cleared first.
    ''' </summary>
    Private Sub txt_magn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_magn.TextChanged
        Err.SetError(txt_magn, "")
        Dim ss As Double
        Try
            ss = Double.Parse(txt_magn.Text)
        Catch ex As Exception
            Err.SetError(txt_magn, "Testo non adatto perchè:" & ex.Message)
            Exit Sub
        End Try
        ' The accepted range is greater than 0 up to and including 10. For example, 7.5 and 10
        ' pass, while 0 and 11 are rejected.
        If ss <= 0 Then
            Err.SetError(txt_magn, "Valore non corretto")
            Exit Sub
        End If
        If ss > 10 Then
            Err.SetError(txt_magn, "Valore non corretto")
            Exit Sub
        End If
        ' A value is stored only after passing parsing and both range checks.
        gs_liq_magn = ss
    End Sub

    ''' <summary>
    ''' Puts the last accepted magnitude back into the box when focus leaves, undoing any rejected
    ''' text, and then removes the error mark.
    ''' </summary>
    Private Sub txt_magn_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_magn.Leave
        txt_magn.Text = gs_liq_magn.ToString
        Err.SetError(txt_magn, "")
    End Sub

    ''' <summary>
    ''' S-wave velocity group: two selectors share txt_vs, and each one's handler clears the other.
    ''' </summary>
    Private Sub Vs_ohtagoto_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vs_ohtagoto.MouseHover

        '..VELOCITA DELLE ONDE S
        Me.txt_vs.Text = "OHTA & GOTO (1978)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è funzione del numero di colpi, della profondità, dell'età geologica e della granulometria del deposito. E' valida per ghiaie, per sabbie da ghiaiose a fini e per argille."
        Vs_ohtagoto.BackColor = Color.FromArgb(155, 150, 255, 150)
        Vs_yoshmoto.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Counterpart of the Ohta &amp; Goto handler; the text says it applies to any soil type.
    ''' </summary>
    Private Sub Vs_yoshmoto_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vs_yoshmoto.MouseHover

        '..VELOCITA DELLE ONDE S
        Me.txt_vs.Text = "YOSHIDA & MOTONORI (1988)" & vbCrLf & vbCrLf & _
                         "Questa correlazione è funzione del numero di colpi, della profondità, della tensione verticale efficace e della litologia. E' valida per qualunque tipo di terreno."
        Vs_yoshmoto.BackColor = Color.FromArgb(155, 150, 255, 150)
        Vs_ohtagoto.BackColor = Color.FromName("Transparent")

    End Sub

    ''' <summary>
    ''' Shows the suggestions dialog modally at its default position and frees it once it closes;
    ''' its result is not used.
    ''' </summary>
    Private Sub bt_info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_info.Click
        Dim ff As DalreZa.Suggerimenti_liq
        ff = New Suggerimenti_liq
        ff.ShowDialog(Me)
        ff.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the geological-age dialog. Only an OK result changes shared state; Cancel or closing
    ''' the window leaves gs_spt_eta as it was, since this handler never sets it to False.
    ''' </summary>
    Private Sub bt_etageol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_etageol.Click
        Dim ff As DalreZa.Spt_Vs_etageol
        ff = New Spt_Vs_etageol

        Dim ris As Windows.Forms.DialogResult
        ' The result is kept before Dispose, and only the stored result is checked after the form
        ' is freed.
        ris = ff.ShowDialog(Me)
        ff.Dispose()
        If ris = Windows.Forms.DialogResult.OK Then
            gs_spt_eta = True
        End If

    End Sub
End Class
