' Main window: it shows the program title and two folders taken from g_dp, and each button opens a
' MideVan form modally on those folders. Every button handler places the child form at this
' window's position and hides this window while the child runs. When the child closes, this window
' moves to where the child was left, shows again and disposes the child. Closing the program
' always asks for a yes/no confirmation first.
Imports MideVan

Public Class Principale

    ''' <summary>
    ''' Starts True and is set False only at the end of the constructor, after the first
    ''' CtrlAggiorna refresh.
    ''' </summary>
    Friend m_eventoff As Boolean = True

    ''' <summary>
    ''' Holds the last window state, taken from the base form when the field is initialized;
    ''' OnResize keeps it current.
    ''' </summary>
    Private m_wsold As FormWindowState = MyBase.WindowState

    Sub New()
        MyBase.New()
        InitializeComponent()
        'Must add any initialization after the InitializeComponent() call. 
        WGui.ScalaFontDpi(Me, 96)
        'azzera
        CtrlAggiorna()
        m_eventoff = False
    End Sub

    ''' <summary>
    ''' Reads g_dp on every call, so calling it again after the folders change updates the caption
    ''' and both labels.
    ''' </summary>
    Friend Sub CtrlAggiorna()
        Me.Text = g_dp.IntestazioneProgramma(False)
        c_dircus.Text = "        " & g_dp.DirCustom
        c_dirlav.Text = "        " & g_dp.DirLavoro
    End Sub

    'manual put
    Private Function CtrlEsciFile() As Boolean
        Dim myret As DialogResult = MessageBox.Show("Sicuro di voler chiudere il programma?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If myret = System.Windows.Forms.DialogResult.No Then Return True
        Return False
    End Function

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        ' The base handler runs first, then the user's answer overwrites e.Cancel, so the answer
        ' decides whether the window closes.
        e.Cancel = CtrlEsciFile()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        'errore del windows form
        MyBase.OnResize(e)
        'resize stranissimo non so perchè dovrei rimuovere questo sotto..........
        If MyBase.WindowState <> m_wsold Then
            m_wsold = MyBase.WindowState
        End If
    End Sub

    ''' <summary>
    ''' Opens the form with the custom folder as its data folder and import enabled from the work
    ''' folder.
    ''' </summary>
    Private Sub c_bt_cus_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_cus.Click
        Dim myobj As New MideVan.EstFrmCtlProveCpt
        'copio posizione
        myobj.StartPosition = FormStartPosition.Manual
        myobj.Location = MyBase.Location
        myobj.ShowInTaskbar = True
        myobj.MinimizeBox = True
        myobj.MaximizeBox = True
        '----------------------
        myobj.CtlTitoloProg = g_dp.TitoloProg
        myobj.CtlCartellaDati = g_dp.DirCustom
        myobj.CtlCartellaImportazione = g_dp.DirLavoro
        myobj.CtlAttivaImportazione = True
        '-----------------------------------------------------
        MyBase.Visible = False
        myobj.ShowDialog()
        MyBase.StartPosition = FormStartPosition.Manual
        MyBase.Location = myobj.Location
        MyBase.Visible = True
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        myobj.Dispose()
    End Sub

    ''' <summary>
    ''' Same hide, show and restore flow, but the copy form gets the custom folder as its main
    ''' folder and the work folder as its secondary one.
    ''' </summary>
    Private Sub c_bt_cop_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_cop.Click
        Dim myobj As New MideVan.EstFrmCtlProveCptCopia
        'copio posizione
        myobj.StartPosition = FormStartPosition.Manual
        myobj.Location = MyBase.Location
        myobj.ShowInTaskbar = True
        myobj.MinimizeBox = True
        myobj.MaximizeBox = True
        '-----------------------------------------------------
        myobj.CtlTitoloProg = g_dp.TitoloProg
        '-----------------------------------------------------
        myobj.CtlCartellaPrincipale = g_dp.DirCustom
        myobj.CtlCartellaSecondaria = g_dp.DirLavoro
        '-----------------------------------------------------
        MyBase.Visible = False
        myobj.ShowDialog()
        MyBase.StartPosition = FormStartPosition.Manual
        MyBase.Location = myobj.Location
        MyBase.Visible = True
        myobj.Dispose()
    End Sub

    ''' <summary>
    ''' Same form as the custom button, but both the data and import folders are the work folder and
    ''' import is turned off.
    ''' </summary>
    Private Sub c_bt_lav_Click(sender As System.Object, e As System.EventArgs) Handles c_bt_lav.Click
        Dim myobj As New MideVan.EstFrmCtlProveCpt
        'copio posizione
        myobj.StartPosition = FormStartPosition.Manual
        myobj.Location = MyBase.Location
        myobj.ShowInTaskbar = True
        myobj.MinimizeBox = True
        myobj.MaximizeBox = True
        '----------------------
        myobj.CtlTitoloProg = g_dp.TitoloProg
        myobj.CtlCartellaDati = g_dp.DirLavoro
        myobj.CtlCartellaImportazione = g_dp.DirLavoro
        myobj.CtlAttivaImportazione = False
        '-----------------------------------------------------
        MyBase.Visible = False
        myobj.ShowDialog()
        MyBase.StartPosition = FormStartPosition.Manual
        MyBase.Location = myobj.Location
        MyBase.Visible = True
        myobj.Dispose()
    End Sub

    Private Sub c_menu_file_esci_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_file_esci.Click
        ' Goes through OnClosing, so the confirmation prompt still applies.
        MyBase.Close()
    End Sub

    Private Sub c_menu_info_manu_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_info_manu.Click
        g_dp.ApriManualePDF("pg_db_manuale.pdf")
    End Sub

    Private Sub c_menu_info_cont_Click(sender As System.Object, e As System.EventArgs) Handles c_menu_info_cont.Click
        Dim mymsg As String = "Gestione di prove CPT (database prove penetrometriche dinamiche)."
        g_dp.ApriInformazioni(mymsg, Me)
    End Sub

End Class
