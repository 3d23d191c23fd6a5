''' <summary>
''' Esempi di lettura del test di Markland, come lo disegna la finestra delle giaciture: il fronte
''' (tratteggiato), le discontinuità D1 (rossa) e D2 (blu) e il cerchio dell'angolo di attrito
''' (arancio). Ogni esempio è disegnato con le routine dello stereogramma su una coppia di
''' discontinuità di prova e accompagnato dal criterio che lo riconosce.
''' </summary>
Public Class EsTestMarkland

    ''' <summary>
    ''' Fronte, D1 and D2 each hold two values in degrees: index 0 is the dip, read into g_dip_*,
    ''' and index 1 is the dip direction, read into g_dipdir_*. Attrito is the friction angle in
    ''' degrees.
    ''' </summary>
    Private Structure Esempio
        Public Titolo As String
        Public Testo As String
        Public Fronte As Double()
        Public D1 As Double()
        Public D2 As Double()
        Public Attrito As Double
    End Structure

    ''' <summary>
    ''' There is one entry per item of cmb_esempi, in the same order, so the combo index selects the
    ''' entry directly.
    ''' </summary>
    Private m_es As New List(Of Esempio)

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
        ' Front 60/180 with D1 at 40/175: D1's dip direction lies within 5° of the front, and its
        ' dip of 40° lies between the friction angle of 30° and the front's 60°.
        Aggiungi("Scivolamento planare", _
                 "La discontinuità D1 immerge come il fronte (entro ±20°), è meno inclinata del fronte e più " & _
                 "inclinata dell'angolo di attrito: il suo cerchio massimo cade fra il cerchio del fronte e il " & _
                 "cerchio dell'attrito dalla parte dell'immersione del fronte.", _
                 {60, 180}, {40, 175}, {70, 300}, 30)
        Aggiungi("Scivolamento di cuneo", _
                 "L'intersezione di D1 e D2 cade fra il cerchio del fronte e il cerchio dell'attrito, dalla parte " & _
                 "dell'immersione del fronte: il cuneo scivola lungo la linea di intersezione, che affiora sul " & _
                 "fronte ed è più inclinata dell'angolo di attrito.", _
                 {65, 180}, {50, 130}, {55, 230}, 30)
        ' D1 dips at 75° with dip direction 0, opposite to the front's 180.
        Aggiungi("Ribaltamento", _
                 "La discontinuità D1 immerge verso il versante, con immersione opposta a quella del fronte " & _
                 "(entro ±20°) e inclinazione forte: il polo di D1 cade dentro il cerchio dell'attrito sul lato " & _
                 "del fronte e i blocchi tendono a ribaltarsi.", _
                 {70, 180}, {75, 0}, {20, 90}, 30)
        Aggiungi("Nessun cinematismo", _
                 "Le discontinuità e la loro intersezione non cadono fra fronte e cerchio dell'attrito dalla parte " & _
                 "del fronte: il pendio è cinematicamente stabile per le discontinuità date.", _
                 {60, 180}, {25, 160}, {30, 220}, 35)
        For Each es As Esempio In m_es
            cmb_esempi.Items.Add(es.Titolo)
        Next es
        ' Setting the index runs cmb_esempi_SelectedIndexChanged, which fills the description and
        ' requests the first drawing.
        cmb_esempi.SelectedIndex = 0
    End Sub

    Private Sub Aggiungi(ByVal titolo As String, ByVal testo As String, ByVal fronte As Double(), ByVal d1 As Double(), ByVal d2 As Double(), ByVal attrito As Double)
        Dim es As New Esempio
        es.Titolo = titolo
        es.Testo = testo
        ' The arrays are stored by reference, not copied.
        es.Fronte = fronte
        es.D1 = d1
        es.D2 = d2
        es.Attrito = attrito
        m_es.Add(es)
    End Sub

    Private Sub cmb_esempi_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_esempi.SelectedIndexChanged
        If cmb_esempi.SelectedIndex < 0 Then Exit Sub
        Dim es As Esempio = m_es(cmb_esempi.SelectedIndex)
        ' For the first example the second line reads "Fronte 60°/180°, D1 40°/175°, D2 70°/300°,
        ' attrito 30°."
        txt_descrizione.Text = String.Format("{0}{1}{1}Fronte {2}°/{3}°, D1 {4}°/{5}°, D2 {6}°/{7}°, attrito {8}°.", es.Testo, Environment.NewLine, _
                                             es.Fronte(0), es.Fronte(1), es.D1(0), es.D1(1), es.D2(0), es.D2(1), es.Attrito)
        p_esempio.Invalidate()
    End Sub

    ''' <summary>
    ''' Disegna l'esempio con DisegnaSemiCerchi_Markland sull'ultimo test dell'elenco, rimettendo
    ''' poi i valori dell'utente.
    ''' </summary>
    Private Sub p_esempio_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles p_esempio.Paint
        If cmb_esempi.SelectedIndex < 0 Then Exit Sub
        Dim es As Esempio = m_es(cmb_esempi.SelectedIndex)
        ' The example is drawn by writing it into the global front and into the last slot of the
        ' Markland test arrays, which the stereogram routines read.
        Dim i As Integer = g_dip_markI_1.Length - 1
        ' The user's seven values and fronte_ok are saved first. The Finally block puts them back
        ' even if drawing throws.
        Dim sal() As Double = {g_dip_fronte, g_dipdir_fronte, g_dip_markI_1(i), g_dipdir_markI_1(i), g_dip_markI_2(i), g_dipdir_markI_2(i), g_attrito_markI(i)}
        Dim salf As Boolean = fronte_ok
        Try
            g_dip_fronte = es.Fronte(0) : g_dipdir_fronte = es.Fronte(1)
            g_dip_markI_1(i) = es.D1(0) : g_dipdir_markI_1(i) = es.D1(1)
            g_dip_markI_2(i) = es.D2(0) : g_dipdir_markI_2(i) = es.D2(1)
            g_attrito_markI(i) = es.Attrito
            fronte_ok = True
            Dim x0, y0, lq As Integer
            QuadratoStereogramma(p_esempio.ClientRectangle, x0, y0, lq)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' The polar stereogram is drawn first, so the Markland circles end up on top of it.
            DisegnaStereogrammaPolare(e.Graphics, x0, y0, lq, False, 10)
            DisegnaSemiCerchi_Markland(e.Graphics, x0, y0, lq, 0, False, i)
        Finally
            g_dip_fronte = sal(0) : g_dipdir_fronte = sal(1)
            g_dip_markI_1(i) = sal(2) : g_dipdir_markI_1(i) = sal(3)
            g_dip_markI_2(i) = sal(4) : g_dipdir_markI_2(i) = sal(5)
            g_attrito_markI(i) = sal(6)
            fronte_ok = salf
        End Try
    End Sub

    Private Sub p_esempio_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles p_esempio.Resize
        ' The panel is invalidated on resize so the stereogram is redrawn for the new client size.
        p_esempio.Invalidate()
    End Sub

    Private Sub bt_chiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_chiudi.Click
        Me.Close()
    End Sub

End Class
