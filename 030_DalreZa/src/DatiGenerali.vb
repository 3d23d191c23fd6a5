''' <summary>
''' Edits a set of shared general-data values (the gs_ globals) through a form: on load it copies
''' them into the bk_ fields and shows them in the text boxes. Each text box's TextChanged and Leave
''' events call a DatiAssegna method that writes the box's text back to its global once it passes a
''' check, so the globals change while the user types. The confirm button re-checks the fields in
''' order and closes only when all pass. The cancel button restores the copy before closing. The
''' logo button stores a chosen image path in gs_filogo unless demo mode is on.
''' </summary>
Public Class DatiGenerali

    ''' <summary>
    ''' Copy of each gs_ global taken at load, read only by backup_ripristina to undo live edits on
    ''' cancel.
    ''' </summary>
    Private bk_nomimp As String
    Private bk_nomcom As String
    Private bk_luoges As String
    Private bk_dataes As Date
    Private bk_strume As String
    Private bk_nomope As String
    Private bk_nprova As String
    Private bk_posiz As String
    Private bk_zinfor As Double
    Private bk_filogo As String

    Public Sub New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le procedure di inizializzazione dopo la chiamata a InitializeComponent()

        ' fattore di conversione in scala delle immagini
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The copy must be taken before the text boxes are filled, because setting Text raises
        ' TextChanged, which already writes parsed values into the globals.
        backup_crea()

        'visualizzo sullo schermo quello che trovo nelle strutture gs_xx
        txt_nomeimpresa.Text = gs_nomimp
        txt_committente.Text = gs_nomcom
        txt_localita.Text = gs_luoges
        ' Default Date formatting in the current culture, which Date.Parse in DatiAssegnaData
        ' reads back under the same culture.
        txt_dataesecuz.Text = gs_dataes.ToString
        txt_strumento.Text = gs_strume
        txt_operatore.Text = gs_nomope
        ' Round-trip format in the current culture, so the parse run by TextChanged gives back
        ' exactly the value held in gs_zinfor.
        txt_quotaforo.Text = gs_zinfor.ToString("R")
        txt_prova.Text = gs_nprova
        txt_posiz.Text = gs_posiz

        ' With no logo the button offers a search. Otherwise it shows only the file name, while
        ' gs_filogo keeps the full path.
        If gs_filogo = "" Then             'logo vuoto
            ApriTasto.Text = "Cerca"
        Else
            ApriTasto.Text = System.IO.Path.GetFileName(gs_filogo)  'estraggo solo il file name
        End If

    End Sub


    Private Sub backup_crea()

        'Creo copia strutture x non modificare se annullo
        bk_nomimp = gs_nomimp
        bk_nomcom = gs_nomcom
        bk_luoges = gs_luoges
        bk_dataes = gs_dataes
        bk_strume = gs_strume
        bk_nomope = gs_nomope
        bk_nprova = gs_nprova
        bk_posiz = gs_posiz
        bk_zinfor = gs_zinfor
        bk_filogo = gs_filogo

    End Sub
    ''' <summary>
    ''' Writes every copied value back, undoing both typed edits already pushed by the DatiAssegna
    ''' methods and a logo picked with ApriTasto.
    ''' </summary>
    Private Sub backup_ripristina()

        'Ripristino strutture dalla copia
        gs_nomimp = bk_nomimp
        gs_nomcom = bk_nomcom
        gs_luoges = bk_luoges
        gs_dataes = bk_dataes
        gs_strume = bk_strume
        gs_nomope = bk_nomope
        gs_nprova = bk_nprova
        gs_posiz = bk_posiz
        gs_zinfor = bk_zinfor
        gs_filogo = bk_filogo

    End Sub


    ''' <summary>
    ''' Clears the box's error mark first, then copies the text to gs_nomimp only when it is
    ''' non-empty. An empty box leaves the global at its last non-empty value and shows "Testo
    ''' corto". The tes argument is not read, because the text box is read directly. The other
    ''' text-field DatiAssegna methods below follow the same pattern for their own box and global.
    ''' </summary>
    Public Sub DatiAssegnaImpresa(ByVal tes As String)
        err_prov.SetError(txt_nomeimpresa, "")
        If txt_nomeimpresa.Text.Length > 0 Then
            err_prov.Dispose()
            gs_nomimp = txt_nomeimpresa.Text
        Else
            err_prov.SetError(txt_nomeimpresa, "Testo corto")
            Exit Sub
        End If
    End Sub

    Public Sub DatiAssegnaCommit(ByVal tes As String)
        err_prov.SetError(txt_committente, "")
        If txt_committente.Text.Length > 0 Then
            err_prov.Dispose()
            gs_nomcom = txt_committente.Text
        Else
            err_prov.SetError(txt_committente, "Testo corto")
            Exit Sub
        End If
    End Sub

    Public Sub DatiAssegnaLocalita(ByVal tes As String)
        err_prov.SetError(txt_localita, "")
        If txt_localita.Text.Length > 0 Then
            err_prov.Dispose()
            gs_luoges = txt_localita.Text
        Else
            err_prov.SetError(txt_localita, "Testo corto")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' A failed parse keeps gs_dataes at its previous value and shows the exception message next to
    ''' the box. Parsing uses the current culture, so the text written at load parses back to the
    ''' same date.
    ''' </summary>
    Public Sub DatiAssegnaData(ByVal tes As String)
        err_prov.SetError(txt_dataesecuz, "")
        Try
            err_prov.Dispose()
            gs_dataes = Date.Parse(txt_dataesecuz.Text)
        Catch ex As Exception
            err_prov.SetError(txt_dataesecuz, "Testo non adatto perchè: " & ex.Message)
        End Try
    End Sub

    Public Sub DatiAssegnaStrumento(ByVal tes As String)
        err_prov.SetError(txt_strumento, "")
        If txt_strumento.Text.Length > 0 Then
            err_prov.Dispose()
            gs_strume = txt_strumento.Text
        Else
            err_prov.SetError(txt_strumento, "Testo corto")
            Exit Sub
        End If
    End Sub

    Public Sub DatiAssegnaOperatore(ByVal tes As String)
        err_prov.SetError(txt_operatore, "")
        If txt_operatore.Text.Length > 0 Then
            err_prov.Dispose()
            gs_nomope = txt_operatore.Text
        Else
            err_prov.SetError(txt_operatore, "Testo corto")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Here an empty box is flagged and gs_nprova is kept, but the confirm button copies txt_prova
    ''' as it is, so confirming with it empty stores an empty string.
    ''' </summary>
    Public Sub DatiAssegnaProva(ByVal tes As String)
        err_prov.SetError(txt_prova, "")
        If txt_prova.Text.Length > 0 Then
            err_prov.Dispose()
            gs_nprova = txt_prova.Text
        Else
            err_prov.SetError(txt_prova, "Testo corto")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Double.Parse uses the current culture; under a culture with a comma decimal separator,
    ''' "12,5" gives 12.5. Text that cannot be parsed keeps the old gs_zinfor and shows the
    ''' exception message.
    ''' </summary>
    Public Sub DatiAssegnaQuota(ByVal tes As String)
        err_prov.SetError(txt_quotaforo, "")
        Try
            err_prov.Dispose()
            gs_zinfor = Double.Parse(txt_quotaforo.Text)
        Catch ex As Exception
            err_prov.SetError(txt_quotaforo, "Testo non adatto perchè: " & ex.Message)
        End Try
    End Sub

    Public Sub DatiAssegnaPosiz(ByVal tes As String)
        err_prov.SetError(txt_posiz, "")
        If txt_posiz.Text.Length > 0 Then
            err_prov.Dispose()
            gs_posiz = txt_posiz.Text
        Else
            err_prov.SetError(txt_posiz, "Testo corto")
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Checks fields from top to bottom and copies each valid one to its global. The first failure
    ''' marks its box and returns with the form still open, leaving the globals of earlier fields
    ''' already written. err_pres is set only on paths that exit right after, so reaching the end
    ''' means every check passed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Prima di chiudere, valorizzo tutto e controllo sintassi dei campi
        Dim err_pres As Boolean

        'valorizzo altre strutture globali
        If (txt_nomeimpresa.Text.Length > 0) Then
            gs_nomimp = txt_nomeimpresa.Text
        Else
            err_pres = True
            err_prov.SetError(txt_nomeimpresa, "Testo corto")
            Exit Sub
        End If

        If (txt_committente.Text.Length > 0) Then
            gs_nomcom = txt_committente.Text
        Else
            err_pres = True
            err_prov.SetError(txt_committente, "Testo corto")
            Exit Sub
        End If

        If (txt_localita.Text.Length > 0) Then
            gs_luoges = txt_localita.Text
        Else
            err_pres = True
            err_prov.SetError(txt_localita, "Testo corto")
            Exit Sub
        End If

        ' Clears any mark left on the date box by its live handler before parsing again.
        err_prov.SetError(txt_dataesecuz, "")
        Try
            gs_dataes = Date.Parse(txt_dataesecuz.Text)
        Catch ex As Exception
            err_pres = True
            err_prov.SetError(txt_dataesecuz, "Testo non adatto perchè: " & ex.Message)
            Exit Sub
        End Try

        If (txt_strumento.Text.Length > 0) Then
            gs_strume = txt_strumento.Text
        Else
            err_pres = True
            err_prov.SetError(txt_strumento, "Testo corto")
            Exit Sub
        End If

        If (txt_operatore.Text.Length > 0) Then
            gs_nomope = txt_operatore.Text
        Else
            err_pres = True
            err_prov.SetError(txt_operatore, "Testo corto")
            Exit Sub
        End If

        err_prov.SetError(txt_quotaforo, "")
        Try
            gs_zinfor = Double.Parse(txt_quotaforo.Text)
        Catch ex As Exception
            err_pres = True
            err_prov.SetError(txt_quotaforo, "Testo non adatto perchè: " & ex.Message)
            Exit Sub
        End Try

        ' Prova and posiz are copied without a length check, unlike the fields above.
        gs_nprova = txt_prova.Text
        gs_posiz = txt_posiz.Text

        If Not err_pres Then Me.Close()

    End Sub

    Private Sub ApriTasto_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriTasto.Click

        ' Demo mode blocks choosing a logo before any dialog opens.
        If (g_dp.DemoAttiva = True) Then
            MessageBox.Show("Operazione non consentita in modalità DEMO", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        With ApriFile
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "Bitmap Files (*.bmp)|*.bmp|JPG Files (*.jpg)|*.jpg|GIF Files (*.gif)|*.gif|ICO Files (*.ico)|*.ico"
            ' A wildcard file name makes the dialog open in the working folder with the bmp
            ' pattern already in place.
            .FileName = g_dp.DirLavoro & "\*.bmp" 'default
            ' Only an OK result changes gs_filogo and the caption. Cancelling the dialog leaves
            ' the previous logo in place.
            If (.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
                gs_filogo = .FileName
                ApriTasto.Text = System.IO.Path.GetFileName(.FileName)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Cancel restores the copy first, because the text-box handlers have already written edits
    ''' into the globals. Closing without it would keep them.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        backup_ripristina()

        Me.Close()

    End Sub


    ''' <summary>
    ''' TextChanged and Leave both call the same assign method, so the global follows each keystroke
    ''' and is checked again when focus leaves. The same pairing holds for every box below.
    ''' </summary>
    Private Sub txt_nomeimpresa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nomeimpresa.TextChanged
        DatiAssegnaImpresa(txt_nomeimpresa.Text)
    End Sub
    Private Sub txt_nomeimpresa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_nomeimpresa.Leave
        DatiAssegnaImpresa(txt_nomeimpresa.Text)
    End Sub


    Private Sub txt_committente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_committente.TextChanged
        DatiAssegnaCommit(txt_committente.Text)
    End Sub
    Private Sub txt_committente_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_committente.Leave
        DatiAssegnaCommit(txt_committente.Text)
    End Sub

    Private Sub txt_localita_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_localita.Leave
        DatiAssegnaLocalita(txt_localita.Text)
    End Sub
    Private Sub txt_localita_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_localita.TextChanged
        DatiAssegnaLocalita(txt_localita.Text)
    End Sub

    ''' <summary>
    ''' Each keystroke re-parses the date, so partly typed text shows an error until it becomes a
    ''' readable date.
    ''' </summary>
    Private Sub txt_dataesecuz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dataesecuz.Leave
        DatiAssegnaData(txt_dataesecuz.Text)
    End Sub
    Private Sub txt_dataesecuz_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_dataesecuz.TextChanged
        DatiAssegnaData(txt_dataesecuz.Text)
    End Sub

    Private Sub txt_strumento_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_strumento.Leave
        DatiAssegnaStrumento(txt_strumento.Text)
    End Sub
    Private Sub txt_strumento_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_strumento.TextChanged
        DatiAssegnaStrumento(txt_strumento.Text)
    End Sub

    Private Sub txt_operatore_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_operatore.Leave
        DatiAssegnaOperatore(txt_operatore.Text)
    End Sub
    Private Sub txt_operatore_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_operatore.TextChanged
        DatiAssegnaOperatore(txt_operatore.Text)
    End Sub

    Private Sub txt_prova_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_prova.Leave
        DatiAssegnaProva(txt_prova.Text)
    End Sub
    Private Sub txt_prova_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_prova.TextChanged
        DatiAssegnaProva(txt_prova.Text)
    End Sub

    Private Sub txt_quotaforo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_quotaforo.Leave
        DatiAssegnaQuota(txt_quotaforo.Text)
    End Sub
    ''' <summary>
    ''' Intermediate text that fails to parse while typing marks the box but leaves gs_zinfor at its
    ''' last parsed value.
    ''' </summary>
    Private Sub txt_quotaforo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_quotaforo.TextChanged
        DatiAssegnaQuota(txt_quotaforo.Text)
    End Sub

    Private Sub txt_posiz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_posiz.Leave
        DatiAssegnaPosiz(txt_posiz.Text)
    End Sub
    ''' <summary>
    ''' Keeps gs_posiz updated live; the confirm button later copies this box again without checking
    ''' it.
    ''' </summary>
    Private Sub txt_posiz_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_posiz.TextChanged
        DatiAssegnaPosiz(txt_posiz.Text)
    End Sub

End Class
