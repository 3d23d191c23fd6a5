' Assembles a maintenance-plan report in a rich text box from RTF fragments kept in a custom
' RentaNo folder, chosen through checkboxes cb_00 to cb_33 plus the general-data and index
' options. At load the form reads a note from the working-folder parameter file and records in
' fileU which sections have a user variant (a file with _U_ after the number), which FileRTF then
' prefers over the standard file. Pressing the show button runs aggiornaTesto, which uses RTB_2 as
' a scratch buffer: each piece is loaded or typed there, formatted, copied to the clipboard and
' pasted at the end of RTB_1. Vis, cambiato and nome_file record whether a report exists, whether
' the selection changed since, and which saved file the open button may launch, so a save must
' follow a generation and opening must follow a save.
Imports System.IO
Public Class Form1

    ''' <summary>
    ''' Stays False until the first complete run of aggiornaTesto; Vis_tasto ignores every selection
    ''' change while it is False, so toggling options before any text exists flags nothing and
    ''' leaves nome_file alone.
    ''' </summary>
    Public Vis As Boolean = False
    ''' <summary>
    ''' Set by Vis_tasto when the selection changes after text was shown, and cleared by
    ''' aggiornaTesto; while it is True the save handler asks for confirmation, because RTB_1 no
    ''' longer matches the checkboxes.
    ''' </summary>
    Public cambiato As Boolean = False
    ''' <summary>
    ''' Path of the last successful save of the current text. It is emptied whenever the text is
    ''' rebuilt or the selection changes, so the open button only launches a file written since the
    ''' latest generation.
    ''' </summary>
    Public nome_file As String = ""
    ''' <summary>
    ''' One flag per section index 0 to 33 (VB array bounds are inclusive, so 34 elements), True
    ''' when the custom folder holds the _U_ variant of that section; FileRTF reads it to choose
    ''' between the standard and the user file name.
    ''' </summary>
    Public fileU(33) As Boolean


    ''' <summary>
    ''' Sets the starting size, pulls the note value out of the parameter file into the shared
    ''' dg_note, then scans the custom folder for user variants. File.OpenText throws when the
    ''' parameter file is absent, and that exception leaves this Load handler.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lineaTesto As String
        Dim n_col As Integer
        Dim aswrd As StreamReader
        ' assegno le coordinate e la larghezza
        Me.Width = 360
        ' The form starts narrow; aggiornaTesto widens it to 1150 once text is produced, so the
        ' text area comes into view only after the first generation.
        Me.Height = 736

        ' The parameter file has no extension and sits directly in the working folder named by
        ' g_dp.DirLavoro.
        aswrd = File.OpenText(g_dp.DirLavoro & "\parametrilavoro")
        ' Peek returns -1 at end of stream, so every line is read; if several lines carry the tag,
        ' the value from the last one is the one kept.
        While aswrd.Peek <> -1
            lineaTesto = aswrd.ReadLine()
            ' n_col is the position of the first '[' on the line, computed before knowing whether
            ' the tag is there; it is used only when the line contains the tag.
            n_col = lineaTesto.IndexOf("[")
            If lineaTesto.Contains("[commento_]") Then
                ' Removes as many characters as the tag has (11), starting at that first '['. For
                ' the line "[commento_]Nota" n_col is 0, the 11 tag characters go and dg_note
                ' becomes "Nota", the value later printed under Note in the general-data block.
                dg_note = lineaTesto.Remove(n_col, "[commento_]".Length)
            End If
        End While
        ' Closed once the whole file has been read, before the folder scan starts.
        aswrd.Close()
        ' Must run before any call to FileRTF so that the fileU flags it sets decide which variant
        ' of each section gets loaded and opened.
        ControllaFilePers()
    End Sub
    ''' <summary>
    ''' Marks which sections have a user-supplied file in the RentaNo custom folder: each _U_ file
    ''' found sets its fileU flag and tints its checkbox light cyan, a visible hint that the section
    ''' will come from the user file. Files not found leave the flag False, so FileRTF falls back to
    ''' the standard name for them.
    ''' </summary>
    Private Sub ControllaFilePers()
        Dim dir_cstm As String = g_dp.DirCustom & "\RentaNo"
        Dim percorso As String

        Dim ii As Integer
        Dim c_azz As Color = Color.LightCyan

        ' Without the folder the method returns before touching fileU, whose elements still hold
        ' their default False, so every section keeps the standard file name.
        If Not Directory.Exists(dir_cstm) Then
            MessageBox.Show("Cartella dei file per il piano di manutenzione non presente!", g_dp.TitoloProg, MessageBoxButtons.OK)
            Exit Sub
        End If
        ' The trailing separator is added once here so that every file name below can simply be
        ' appended.
        dir_cstm &= "\"

        ' Clears all 34 flags first so that only files found by this scan count as user variants.
        For ii = 0 To fileU.Length - 1
            fileU(ii) = False
        Next

        ' Each test below pairs index n, the file nn_U_ plus the section title, and checkbox
        ' cb_nn. These names must stay identical to the _U_ names returned by FileRTF, or a user
        ' file would be found and tinted here but never loaded.
        If File.Exists(dir_cstm & "00_U_premessa.rtf") Then
            fileU(0) = True
            cb_00.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "01_U_Struttura in c.a. tinteggiata-esterna.rtf") Then
            fileU(1) = True
            cb_01.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "02_U_Struttura in c.a. tinteggiata-interna.rtf") Then
            fileU(2) = True
            cb_02.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "03_U_Struttura in c.a. faccia vista.rtf") Then
            fileU(3) = True
            cb_03.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "04_U_Struttura in c.a. rivestita interna.rtf") Then
            fileU(4) = True
            cb_04.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "05_U_Struttura in c.a. rivestita esterna.rtf") Then
            fileU(5) = True
            cb_05.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "06_U_Struttura in c.a. parete controterra.rtf") Then
            fileU(6) = True
            cb_06.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "07_U_Struttura in c.a. fondazioni.rtf") Then
            fileU(7) = True
            cb_07.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "08_U_Struttura in c.a. fondazione su pali.rtf") Then
            fileU(8) = True
            cb_08.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "09_U_Struttura in c.a. fondaz. con bicchiere.rtf") Then
            fileU(9) = True
            cb_09.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "10_U_Struttura in acciaio plinto con tirafondi.rtf") Then
            fileU(10) = True
            cb_10.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "11_U_Struttura in acciaio zincato lasciata a vista.rtf") Then
            fileU(11) = True
            cb_11.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "12_U_Struttura in acciaio vetro interno.rtf") Then
            fileU(12) = True
            cb_12.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "13_U_Struttura in acciaio generica esterna.rtf") Then
            fileU(13) = True
            cb_13.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "14_U_Struttura in acciaio generica interna.rtf") Then
            fileU(14) = True
            cb_14.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "15_U_Struttura in legno lamellare.rtf") Then
            fileU(15) = True
            cb_15.BackColor = c_azz
        End If
        ' The section title itself ends in a dot, so this file name has two dots before the
        ' extension; the same spelling appears in FileRTF.
        If File.Exists(dir_cstm & "16_U_Struttura in c.a.p..rtf") Then
            fileU(16) = True
            cb_16.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "17_U_Muratura in laterizio faccia vista - interna.rtf") Then
            fileU(17) = True
            cb_17.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "18_U_Muratura in laterizio faccia vista - esterna.rtf") Then
            fileU(18) = True
            cb_18.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "19_U_Muratura in laterizio rivestita esterna.rtf") Then
            fileU(19) = True
            cb_19.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "20_U_Muratura in laterizio rivestita interna.rtf") Then
            fileU(20) = True
            cb_20.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "21_U_Muratura in laterizio tinteggiatura interna.rtf") Then
            fileU(21) = True
            cb_21.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "22_U_Muratura in laterizio tinteggiatura esterna.rtf") Then
            fileU(22) = True
            cb_22.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "23_U_Muratura in pietra a faccia vista.rtf") Then
            fileU(23) = True
            cb_23.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "24_U_Muratura in pietra faccia vista - interna.rtf") Then
            fileU(24) = True
            cb_24.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "25_U_Muratura in pietra faccia vista - esterna.rtf") Then
            fileU(25) = True
            cb_25.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "26_U_Muratura in pietra tinteggiata interna.rtf") Then
            fileU(26) = True
            cb_26.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "27_U_Muratura in pietra tinteggiata esterna.rtf") Then
            fileU(27) = True
            cb_27.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "28_U_Muratura in pietra rivestita esternamente.rtf") Then
            fileU(28) = True
            cb_28.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "29_U_Muratura in pietra rivestita interna.rtf") Then
            fileU(29) = True
            cb_29.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "30_U_Paratie di micropali in cls armato.rtf") Then
            fileU(30) = True
            cb_30.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "31_U_Paratie di pali in cls armato.rtf") Then
            fileU(31) = True
            cb_31.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "32_U_Muri e opere di sostegno in cls armato.rtf") Then
            fileU(32) = True
            cb_32.BackColor = c_azz
        End If
        If File.Exists(dir_cstm & "33_U_Tiranti di ancoraggio.rtf") Then
            fileU(33) = True
            cb_33.BackColor = c_azz
        End If

       
    End Sub

    ''' <summary>
    ''' Wired to bt_vis despite its name. The button is disabled for the whole rebuild so it cannot
    ''' be pressed again while the report is assembled and any error message boxes are showing.
    ''' </summary>
    Private Sub bt_proponi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_vis.Click
        bt_vis.Enabled = False
        aggiornaTesto()
        ' Re-enabled only after aggiornaTesto returns, including when that method leaves early
        ' because the folder is missing.
        bt_vis.Enabled = True
    End Sub
    ''' <summary>
    ''' Rebuilds RTB_1 from scratch in a fixed order: header file, optional premessa, optional
    ''' index, optional general data, then each checked section from 1 to 33. Every piece passes
    ''' through RTB_2, whose full selection is copied to the clipboard and pasted at RTB_1's caret,
    ''' which after each paste sits at the end, so pieces append in order and keep their RTF
    ''' formatting. The Copy calls replace whatever was on the clipboard. The reload panel p_rld
    ''' also calls this method.
    ''' </summary>
    Private Sub aggiornaTesto()
        Dim dir_cstm As String = g_dp.DirCustom & "\RentaNo"
        Dim percorso As String
        Dim i As Integer

        ' Returns before clearing anything, so the previous text, the index labels and the Vis,
        ' cambiato and nome_file state all stay as they were.
        If Not Directory.Exists(dir_cstm) Then
            MessageBox.Show("Cartella dei file per il piano di manutenzione non presente!", g_dp.TitoloProg, MessageBoxButtons.OK)
            Exit Sub
        End If
        ' Every index label is reset to a dash; Indice writes numbers back only when the index
        ' option is checked, so a run without the index leaves dashes everywhere.
        lb_cb_dg.Text = "-"
        lb_cb_01.Text = "-"
        lb_cb_02.Text = "-"
        lb_cb_03.Text = "-"
        lb_cb_04.Text = "-"
        lb_cb_05.Text = "-"
        lb_cb_06.Text = "-"
        lb_cb_07.Text = "-"
        lb_cb_08.Text = "-"
        lb_cb_09.Text = "-"
        lb_cb_10.Text = "-"
        lb_cb_11.Text = "-"
        lb_cb_12.Text = "-"
        lb_cb_13.Text = "-"
        lb_cb_14.Text = "-"
        lb_cb_15.Text = "-"
        lb_cb_16.Text = "-"
        lb_cb_17.Text = "-"
        lb_cb_18.Text = "-"
        lb_cb_19.Text = "-"
        lb_cb_20.Text = "-"
        lb_cb_21.Text = "-"
        lb_cb_22.Text = "-"
        lb_cb_23.Text = "-"
        lb_cb_24.Text = "-"
        lb_cb_25.Text = "-"
        lb_cb_26.Text = "-"
        lb_cb_27.Text = "-"
        lb_cb_28.Text = "-"
        lb_cb_29.Text = "-"
        lb_cb_30.Text = "-"
        lb_cb_31.Text = "-"
        lb_cb_32.Text = "-"
        lb_cb_33.Text = "-"
        dir_cstm &= "\"

        ' Widens the form so the text box becomes visible, before the text is laid out in it.
        Me.Width = 1150
        ' Clearing RTB_1 puts its caret at the start, and every later Paste lands after the
        ' previous piece.
        RTB_1.Clear()

        ' The header file is always included, whatever the checkboxes say. A load failure does not
        ' stop the build: a message appears and a placeholder line naming the file is pasted in
        ' its place.
        Try
            RTB_2.LoadFile(dir_cstm & "00_testalino.rtf")
        Catch f As Exception
            MessageBox.Show("Errore nel caricamento del file""00_testalino.rtf""", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            RTB_2.Text = "file ""00_testalino.rtf"" mancante!"
        End Try
        ' SelectAll plus Copy moves the whole scratch buffer, fonts included, to the clipboard;
        ' Paste then inserts it into RTB_1.
        RTB_2.SelectAll()
        RTB_2.Copy()
        RTB_1.Paste()

        ' The premessa goes through FileRTF(0), so 00_U_premessa.rtf replaces the standard file
        ' when the folder scan found it; it gets no element header and no element number.
        If cb_00.Checked Then
            Try
                RTB_2.LoadFile(dir_cstm & FileRTF(0))
            Catch f As Exception
                MessageBox.Show("Errore nel caricamento del file""" & FileRTF(0) & """", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                RTB_2.Text = "file """ & FileRTF(0) & """ mancante!"
            End Try
            RTB_2.SelectAll()
            RTB_2.Copy()
            RTB_1.Paste()
        End If

        ' The index heading and the index body are pasted as two pieces so each can get its own
        ' font: 16 pt bold italic for the heading, 10 pt bold for the list.
        If cb_in.Checked Then
            RTB_2.Text = vbTab & "- Indice:" & vbCrLf & vbCrLf
            RTB_2.SelectAll()
            RTB_2.SelectionFont = New Font("Times New Roman", 16, FontStyle.Italic Or FontStyle.Bold)
            RTB_2.Copy()
            RTB_1.Paste()

            ' Indice also writes each item's number into its lb_cb label, so the labels beside the
            ' checkboxes show the numbering printed in the index.
            RTB_2.Text = Indice()

            RTB_2.SelectAll()
            Dim fnt As Font = RTB_2.SelectionFont
            RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
            RTB_2.Copy()
            RTB_1.Paste()
        End If
        ' n_elem numbers the element headers. It starts at 0 and grows in the same checkbox order
        ' Indice uses, so header [Elemento k] matches line [elm. k] of the index; changing the
        ' order in only one of the two methods breaks that match.
        Dim n_elem As Integer = 0
        
        If cb_dg.Checked Then
            n_elem += 1
            ' With cb_dg checked the general-data block is always element 1, since nothing earlier
            ' increments n_elem.
            RTB_2.Text = vbCrLf & "----------------------------------------------------------------------------------------------------------------------------------[Elemento " & n_elem.ToString & "]-" & vbCrLf
            RTB_2.SelectAll()
            RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
            RTB_2.Copy()
            RTB_1.Paste()

            ' The title line ends with two line breaks, leaving a blank line before the first
            ' field.
            RTB_2.Text = vbTab & "- Dati generali:" & vbCrLf & vbCrLf
            RTB_2.SelectAll()
            RTB_2.SelectionFont = New Font("Times New Roman", 16, FontStyle.Italic Or FontStyle.Bold)
            RTB_2.Copy()
            RTB_1.Paste()

            ' Each of the six general-data fields below is printed only when its _ok flag is set,
            ' as a bold label line followed by a regular value line, both indented by a tab. The
            ' values and flags are shared state set outside this form, dg_note also from the
            ' parameter file at load.
            If dg_descprg_ok Then
                RTB_2.Text = vbTab & "- Descrizione progetto:" & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
                RTB_2.Copy()
                RTB_1.Paste()
                ' The value is pasted as set; a value holding its own line breaks continues
                ' without the leading tab on its later lines.
                RTB_2.Text = vbTab & dg_descprg & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Regular)
                RTB_2.Copy()
                RTB_1.Paste()
            End If
            If dg_commit_ok Then
                RTB_2.Text = vbTab & "- Committente:" & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
                RTB_2.Copy()
                RTB_1.Paste()
                RTB_2.Text = vbTab & dg_commit & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Regular)
                RTB_2.Copy()
                RTB_1.Paste()
            End If
            If dg_locsito_ok Then
                RTB_2.Text = vbTab & "- Località:" & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
                RTB_2.Copy()
                RTB_1.Paste()
                RTB_2.Text = vbTab & dg_locsito & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Regular)
                RTB_2.Copy()
                RTB_1.Paste()
            End If
            If dg_proget_ok Then
                RTB_2.Text = vbTab & "- Progettista:" & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
                RTB_2.Copy()
                RTB_1.Paste()
                RTB_2.Text = vbTab & dg_proget & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Regular)
                RTB_2.Copy()
                RTB_1.Paste()
            End If
            If dg_dirlav_ok Then
                RTB_2.Text = vbTab & "- Direttore dei lavori:" & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
                RTB_2.Copy()
                RTB_1.Paste()
                RTB_2.Text = vbTab & dg_dirlav & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Regular)
                RTB_2.Copy()
                RTB_1.Paste()
            End If
            If dg_impresa_ok Then
                RTB_2.Text = vbTab & "- Impresa:" & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
                RTB_2.Copy()
                RTB_1.Paste()
                RTB_2.Text = vbTab & dg_impresa & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Regular)
                RTB_2.Copy()
                RTB_1.Paste()
            End If
            If dg_note_ok Then
                RTB_2.Text = vbTab & "- Note:" & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
                RTB_2.Copy()
                RTB_1.Paste()
                RTB_2.Text = vbTab & dg_note & vbCrLf
                RTB_2.SelectAll()
                RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Regular)
                RTB_2.Copy()
                RTB_1.Paste()
            End If
        End If


        ' Sections 1 to 33 are appended in ascending order and each checked one takes the next
        ' element number, so the numbering has no gaps. Example: with cb_dg, cb_03 and cb_07
        ' checked, the headers read Elemento 1, 2 and 3, and section 7 is element 3.
        If cb_01.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 1)
        End If
        If cb_02.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 2)
        End If
        If cb_03.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 3)
        End If
        If cb_04.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 4)
        End If
        If cb_05.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 5)
        End If
        If cb_06.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 6)
        End If
        If cb_07.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 7)
        End If
        If cb_08.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 8)
        End If
        If cb_09.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 9)
        End If
        If cb_10.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 10)
        End If
        If cb_11.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 11)
        End If
        If cb_12.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 12)
        End If
        If cb_13.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 13)
        End If
        If cb_14.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 14)
        End If
        If cb_15.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 15)
        End If
        If cb_16.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 16)
        End If
        If cb_17.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 17)
        End If
        If cb_18.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 18)
        End If
        If cb_19.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 19)
        End If
        If cb_20.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 20)
        End If
        If cb_21.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 21)
        End If
        If cb_22.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 22)
        End If
        If cb_23.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 23)
        End If
        If cb_24.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 24)
        End If
        If cb_25.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 25)
        End If
        If cb_26.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 26)
        End If
        If cb_27.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 27)
        End If
        If cb_28.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 28)
        End If
        If cb_29.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 29)
        End If
        If cb_30.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 30)
        End If
        If cb_31.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 31)
        End If
        If cb_32.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 32)
        End If
        If cb_33.Checked Then
            n_elem += 1
            CaricaRtf(dir_cstm, n_elem, 33)
        End If

        ' Empties the scratch buffer once the report is assembled.
        RTB_2.Clear()
        ' The zoom control is shown only from the first generation on, when RTB_1 has something to
        ' zoom.
        Nud.Visible = True
        Nud_lb.Visible = True
        ' When this changes the value, the ValueChanged handler sets RTB_1's zoom to 100 / 100 =
        ' 1.0 for the new text.
        Nud.Value = 100
        ' From here on, selection changes mark the text as outdated through Vis_tasto.
        Vis = True
        ' The freshly built text matches the selection, so the reload panel is hidden and the show
        ' button loses the green highlight that Vis_tasto gives it.
        cambiato = False
        p_rld.Visible = False
        bt_vis.BackColor = Color.WhiteSmoke

        ' A previously saved file no longer matches the rebuilt text, so the open button requires
        ' a new save.
        nome_file = ""

    End Sub
    ''' <summary>
    ''' Appends one section: a bold 10 pt separator carrying element number ind, then the content of
    ''' FileRTF(icb) from dirCstm, which must end with a separator. ind is the running element
    ''' number, icb the section index 1 to 33; they differ whenever an earlier section is unchecked.
    ''' A missing or unreadable file produces a message and a placeholder line instead of stopping
    ''' the build.
    ''' </summary>
    Private Sub CaricaRtf(ByVal dirCstm As String, ByVal ind As Integer, ByVal icb As Integer)
        RTB_2.Text = vbCrLf & "----------------------------------------------------------------------------------------------------------------------------------[Elemento " & ind.ToString & "]-" & vbCrLf
        RTB_2.SelectAll()
        RTB_2.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
        RTB_2.Copy()
        RTB_1.Paste()
        Try
            ' LoadFile with only a path reads the file as rich text, so a file whose content is
            ' not RTF also ends in the Catch branch.
            RTB_2.LoadFile(dirCstm & FileRTF(icb))
        Catch f As Exception
            MessageBox.Show("Errore nel caricamento del file""" & FileRTF(icb) & """", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            RTB_2.Text = "file """ & FileRTF(icb) & """ mancante!"
        End Try
        ' Whether loaded or replaced by the placeholder, the scratch content is pasted, so every
        ' checked section leaves a visible trace in the report.
        RTB_2.SelectAll()
        RTB_2.Copy()
        RTB_1.Paste()
    End Sub
    ''' <summary>
    ''' Maps section index 0 to 33 to its file name in the custom folder, preferring the _U_ variant
    ''' when fileU marks it present. Example: index 3 gives "03_Struttura in c.a. faccia vista.rtf",
    ''' or "03_U_Struttura in c.a. faccia vista.rtf" if that file was found at load. Any other index
    ''' matches no case and returns an empty string. Both the report build and the right-click open
    ''' use it.
    ''' </summary>
    Public Function FileRTF(ByVal ind_f As Integer) As String
        Dim s As String = ""
        Select Case ind_f
            Case 0
                s = "00_premessa.rtf"
                ' fileU(ind_f) is read only inside a matched case, so an index outside 0 to 33
                ' never reaches the array.
                If fileU(ind_f) Then s = "00_U_premessa.rtf"
            Case 1
                s = "01_Struttura in c.a. tinteggiata-esterna.rtf"
                If fileU(ind_f) Then s = "01_U_Struttura in c.a. tinteggiata-esterna.rtf"
            Case 2
                s = "02_Struttura in c.a. tinteggiata-interna.rtf"
                If fileU(ind_f) Then s = "02_U_Struttura in c.a. tinteggiata-interna.rtf"
            Case 3
                s = "03_Struttura in c.a. faccia vista.rtf"
                If fileU(ind_f) Then s = "03_U_Struttura in c.a. faccia vista.rtf"
            Case 4
                s = "04_Struttura in c.a. rivestita interna.rtf"
                If fileU(ind_f) Then s = "04_U_Struttura in c.a. rivestita interna.rtf"
            Case 5
                s = "05_Struttura in c.a. rivestita esterna.rtf"
                If fileU(ind_f) Then s = "05_U_Struttura in c.a. rivestita esterna.rtf"
            Case 6
                s = "06_Struttura in c.a. parete controterra.rtf"
                If fileU(ind_f) Then s = "06_U_Struttura in c.a. parete controterra.rtf"
            Case 7
                s = "07_Struttura in c.a. fondazioni.rtf"
                If fileU(ind_f) Then s = "07_U_Struttura in c.a. fondazioni.rtf"
            Case 8
                s = "08_Struttura in c.a. fondazione su pali.rtf"
                If fileU(ind_f) Then s = "08_U_Struttura in c.a. fondazione su pali.rtf"
            Case 9
                s = "09_Struttura in c.a. fondaz. con bicchiere.rtf"
                If fileU(ind_f) Then s = "09_U_Struttura in c.a. fondaz. con bicchiere.rtf"
            Case 10
                s = "10_Struttura in acciaio plinto con tirafondi.rtf"
                If fileU(ind_f) Then s = "10_U_Struttura in acciaio plinto con tirafondi.rtf"
            Case 11
                s = "11_Struttura in acciaio zincato lasciata a vista.rtf"
                If fileU(ind_f) Then s = "11_U_Struttura in acciaio zincato lasciata a vista.rtf"
            Case 12
                s = "12_Struttura in acciaio vetro interno.rtf"
                If fileU(ind_f) Then s = "12_U_Struttura in acciaio vetro interno.rtf"
            Case 13
                s = "13_Struttura in acciaio generica esterna.rtf"
                If fileU(ind_f) Then s = "13_U_Struttura in acciaio generica esterna.rtf"
            Case 14
                s = "14_Struttura in acciaio generica interna.rtf"
                If fileU(ind_f) Then s = "14_U_Struttura in acciaio generica interna.rtf"
            Case 15
                s = "15_Struttura in legno lamellare.rtf"
                If fileU(ind_f) Then s = "15_U_Struttura in legno lamellare.rtf"
            Case 16
                s = "16_Struttura in c.a.p..rtf"
                If fileU(ind_f) Then s = "16_U_Struttura in c.a.p..rtf"
            Case 17
                s = "17_Muratura in laterizio faccia vista - interna.rtf"
                If fileU(ind_f) Then s = "17_U_Muratura in laterizio faccia vista - interna.rtf"
            Case 18
                s = "18_Muratura in laterizio faccia vista - esterna.rtf"
                If fileU(ind_f) Then s = "18_U_Muratura in laterizio faccia vista - esterna.rtf"
            Case 19
                s = "19_Muratura in laterizio rivestita esterna.rtf"
                If fileU(ind_f) Then s = "19_U_Muratura in laterizio rivestita esterna.rtf"
            Case 20
                s = "20_Muratura in laterizio rivestita interna.rtf"
                If fileU(ind_f) Then s = "20_U_Muratura in laterizio rivestita interna.rtf"
            Case 21
                s = "21_Muratura in laterizio tinteggiatura interna.rtf"
                If fileU(ind_f) Then s = "21_U_Muratura in laterizio tinteggiatura interna.rtf"
            Case 22
                s = "22_Muratura in laterizio tinteggiatura esterna.rtf"
                If fileU(ind_f) Then s = "22_U_Muratura in laterizio tinteggiatura esterna.rtf"
            Case 23
                s = "23_Muratura in pietra a faccia vista.rtf"
                If fileU(ind_f) Then s = "23_U_Muratura in pietra a faccia vista.rtf"
            Case 24
                s = "24_Muratura in pietra faccia vista - interna.rtf"
                If fileU(ind_f) Then s = "24_U_Muratura in pietra faccia vista - interna.rtf"
            Case 25
                s = "25_Muratura in pietra faccia vista - esterna.rtf"
                If fileU(ind_f) Then s = "25_U_Muratura in pietra faccia vista - esterna.rtf"
            Case 26
                s = "26_Muratura in pietra tinteggiata interna.rtf"
                If fileU(ind_f) Then s = "26_U_Muratura in pietra tinteggiata interna.rtf"
            Case 27
                s = "27_Muratura in pietra tinteggiata esterna.rtf"
                If fileU(ind_f) Then s = "27_U_Muratura in pietra tinteggiata esterna.rtf"
            Case 28
                s = "28_Muratura in pietra rivestita esternamente.rtf"
                If fileU(ind_f) Then s = "28_U_Muratura in pietra rivestita esternamente.rtf"
            Case 29
                s = "29_Muratura in pietra rivestita interna.rtf"
                If fileU(ind_f) Then s = "29_U_Muratura in pietra rivestita interna.rtf"
            Case 30
                s = "30_Paratie di micropali in cls armato.rtf"
                If fileU(ind_f) Then s = "30_U_Paratie di micropali in cls armato.rtf"
            Case 31
                s = "31_Paratie di pali in cls armato.rtf"
                If fileU(ind_f) Then s = "31_U_Paratie di pali in cls armato.rtf"
            Case 32
                s = "32_Muri e opere di sostegno in cls armato.rtf"
                If fileU(ind_f) Then s = "32_U_Muri e opere di sostegno in cls armato.rtf"
            Case 33
                s = "33_Tiranti di ancoraggio.rtf"
                If fileU(ind_f) Then s = "33_U_Tiranti di ancoraggio.rtf"
        End Select

        ' The result depends on fileU as it was at the last folder scan; a _U_ file added while
        ' the form is open is not used until the scan runs again.
        FileRTF = s
    End Function


    ''' <summary>
    ''' Builds the plain-text index: one line per checked item, numbered from 1 in the same order
    ''' aggiornaTesto appends elements, with general data first when cb_dg is checked. As a side
    ''' effect it writes each item's number into its lb_cb label, so it must run after aggiornaTesto
    ''' has reset them to dashes. The premessa and the index itself are not listed.
    ''' </summary>
    Public Function Indice() As String
        Dim i As Integer
        Dim s As String = ""

        i = 0
        If cb_dg.Checked Then
            i += 1
            lb_cb_dg.Text = i.ToString
            ' General data has no case in StringaIndice, so its line is built here in the same
            ' layout: tab, dash and spaces, [elm. n], tab, title.
            s = s & vbTab & "-    " & "[elm. " & i.ToString & "]" & vbTab & "Dati generali" & vbCrLf
        End If
        If cb_01.Checked Then
            i += 1
            lb_cb_01.Text = i.ToString
            ' Example: with cb_dg and cb_01 checked, i is 2 here, lb_cb_01 shows "2" and the index
            ' line reads "[elm. 2]" followed by the section 1 title.
            s = s & StringaIndice(1, i)
        End If
        If cb_02.Checked Then
            i += 1
            lb_cb_02.Text = i.ToString
            s = s & StringaIndice(2, i)
        End If
        If cb_03.Checked Then
            i += 1
            lb_cb_03.Text = i.ToString
            s = s & StringaIndice(3, i)
        End If
        If cb_04.Checked Then
            i += 1
            lb_cb_04.Text = i.ToString
            s = s & StringaIndice(4, i)
        End If
        If cb_05.Checked Then
            i += 1
            lb_cb_05.Text = i.ToString
            s = s & StringaIndice(5, i)
        End If
        If cb_06.Checked Then
            i += 1
            lb_cb_06.Text = i.ToString
            s = s & StringaIndice(6, i)
        End If
        If cb_07.Checked Then
            i += 1
            lb_cb_07.Text = i.ToString
            s = s & StringaIndice(7, i)
        End If
        If cb_08.Checked Then
            i += 1
            lb_cb_08.Text = i.ToString
            s = s & StringaIndice(8, i)
        End If
        If cb_09.Checked Then
            i += 1
            lb_cb_09.Text = i.ToString
            s = s & StringaIndice(9, i)
        End If
        If cb_10.Checked Then
            i += 1
            lb_cb_10.Text = i.ToString
            s = s & StringaIndice(10, i)
        End If
        If cb_11.Checked Then
            i += 1
            lb_cb_11.Text = i.ToString
            s = s & StringaIndice(11, i)
        End If
        If cb_12.Checked Then
            i += 1
            lb_cb_12.Text = i.ToString
            s = s & StringaIndice(12, i)
        End If
        If cb_13.Checked Then
            i += 1
            lb_cb_13.Text = i.ToString
            s = s & StringaIndice(13, i)
        End If
        If cb_14.Checked Then
            i += 1
            lb_cb_14.Text = i.ToString
            s = s & StringaIndice(14, i)
        End If
        If cb_15.Checked Then
            i += 1
            lb_cb_15.Text = i.ToString
            s = s & StringaIndice(15, i)
        End If
        If cb_16.Checked Then
            i += 1
            lb_cb_16.Text = i.ToString
            s = s & StringaIndice(16, i)
        End If
        If cb_17.Checked Then
            i += 1
            lb_cb_17.Text = i.ToString
            s = s & StringaIndice(17, i)
        End If
        If cb_18.Checked Then
            i += 1
            lb_cb_18.Text = i.ToString
            s = s & StringaIndice(18, i)
        End If
        If cb_19.Checked Then
            i += 1
            lb_cb_19.Text = i.ToString
            s = s & StringaIndice(19, i)
        End If
        If cb_20.Checked Then
            i += 1
            lb_cb_20.Text = i.ToString
            s = s & StringaIndice(20, i)
        End If
        If cb_21.Checked Then
            i += 1
            lb_cb_21.Text = i.ToString
            s = s & StringaIndice(21, i)
        End If
        If cb_22.Checked Then
            i += 1
            lb_cb_22.Text = i.ToString
            s = s & StringaIndice(22, i)
        End If
        If cb_23.Checked Then
            i += 1
            lb_cb_23.Text = i.ToString
            s = s & StringaIndice(23, i)
        End If
        If cb_24.Checked Then
            i += 1
            lb_cb_24.Text = i.ToString
            s = s & StringaIndice(24, i)
        End If
        If cb_25.Checked Then
            i += 1
            lb_cb_25.Text = i.ToString
            s = s & StringaIndice(25, i)
        End If
        If cb_26.Checked Then
            i += 1
            lb_cb_26.Text = i.ToString
            s = s & StringaIndice(26, i)
        End If
        If cb_27.Checked Then
            i += 1
            lb_cb_27.Text = i.ToString
            s = s & StringaIndice(27, i)
        End If
        If cb_28.Checked Then
            i += 1
            lb_cb_28.Text = i.ToString
            s = s & StringaIndice(28, i)
        End If
        If cb_29.Checked Then
            i += 1
            lb_cb_29.Text = i.ToString
            s = s & StringaIndice(29, i)
        End If
        If cb_30.Checked Then
            i += 1
            lb_cb_30.Text = i.ToString
            s = s & StringaIndice(30, i)
        End If
        If cb_31.Checked Then
            i += 1
            lb_cb_31.Text = i.ToString
            s = s & StringaIndice(31, i)
        End If
        If cb_32.Checked Then
            i += 1
            lb_cb_32.Text = i.ToString
            s = s & StringaIndice(32, i)
        End If
        If cb_33.Checked Then
            i += 1
            lb_cb_33.Text = i.ToString
            s = s & StringaIndice(33, i)
        End If

        ' A blank line closes the index; with nothing checked the result is that line break alone.
        s = s & vbCrLf

        Indice = s
    End Function
    ''' <summary>
    ''' Returns one index line for section ind_f numbered ind. Example: StringaIndice(3, 2) yields a
    ''' tab, "-    [elm. 2]", a tab, "Struttura in c.a. faccia vista" and a line break. The titles
    ''' repeat the file names in FileRTF without number prefix and extension, so renaming a section
    ''' means editing both places. An index outside 1 to 33 leaves the title empty but still
    ''' produces a numbered line.
    ''' </summary>
    Private Function StringaIndice(ByVal ind_f As Integer, ByVal ind As Integer) As String
        Dim sig As String = ""
        Dim sr As String = ""
        Select Case ind_f
            Case 1
                sig = "Struttura in c.a. tinteggiata-esterna"
            Case 2
                sig = "Struttura in c.a. tinteggiata-interna"
            Case 3
                sig = "Struttura in c.a. faccia vista"
            Case 4
                sig = "Struttura in c.a. rivestita interna"
            Case 5
                sig = "Struttura in c.a. rivestita esterna"
            Case 6
                sig = "Struttura in c.a. parete controterra"
            Case 7
                sig = "Struttura in c.a. fondazioni"
            Case 8
                sig = "Struttura in c.a. fondazione su pali"
            Case 9
                sig = "Struttura in c.a. fondaz. con bicchiere"
            Case 10
                sig = "Struttura in acciaio plinto con tirafondi"
            Case 11
                sig = "Struttura in acciaio zincato lasciata a vista"
            Case 12
                sig = "Struttura in acciaio vetro interno"
            Case 13
                sig = "Struttura in acciaio generica esterna"
            Case 14
                sig = "Struttura in acciaio generica interna"
            Case 15
                sig = "Struttura in legno lamellare"
            Case 16
                sig = "Struttura in c.a.p."
            Case 17
                sig = "Muratura in laterizio faccia vista - interna"
            Case 18
                sig = "Muratura in laterizio faccia vista - esterna"
            Case 19
                sig = "Muratura in laterizio rivestita esterna"
            Case 20
                sig = "Muratura in laterizio rivestita interna"
            Case 21
                sig = "Muratura in laterizio tinteggiatura interna"
            Case 22
                sig = "Muratura in laterizio tinteggiatura esterna"
            Case 23
                sig = "Muratura in pietra a faccia vista"
            Case 24
                sig = "Muratura in pietra faccia vista - interna"
            Case 25
                sig = "Muratura in pietra faccia vista - esterna"
            Case 26
                sig = "Muratura in pietra tinteggiata interna"
            Case 27
                sig = "Muratura in pietra tinteggiata esterna"
            Case 28
                sig = "Muratura in pietra rivestita esternamente"
            Case 29
                sig = "Muratura in pietra rivestita interna"
            Case 30
                sig = "Paratie di micropali in cls armato"
            Case 31
                sig = "Paratie di pali in cls armato"
            Case 32
                sig = "Muri e opere di sostegno in cls armato"
            Case 33
                sig = "Tiranti di ancoraggio"
        End Select

        ' sr starts empty, so the result is exactly this single line.
        sr = sr & vbTab & "-    " & "[elm. " & ind.ToString & "]" & vbTab & sig & vbCrLf

        StringaIndice = sr

    End Function

    ''' <summary>
    ''' Saves RTB_1 through a save dialog that opens in the working folder. It refuses when no text
    ''' has been generated and asks for confirmation when the selection changed since the last
    ''' generation. nome_file is set only after a successful save and is cleared on each refusal, so
    ''' the open button never targets a path that was not written.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' The If branch is empty on purpose: only the empty-text case acts, showing the message
        ' and leaving.
        If RTB_1.TextLength > 0 Then
        Else
            MessageBox.Show("Creare e visualizzare prima la relazione.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            nome_file = ""
            Exit Sub
        End If
        If cambiato Then
            Dim imb As DialogResult
            imb = MessageBox.Show("Le selezioni sono cambiate, ripremere ""Visualizza"" per aggiornare il testo. " & "salvare comunque?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If imb = System.Windows.Forms.DialogResult.No Then
                nome_file = ""
                Exit Sub
                'esci
            End If
        End If

        SaveFileDialog1.InitialDirectory = g_dp.DirLavoro
        ' The proposed name has no extension; DefaultExt adds .rtf when the user keeps it that
        ' way.
        SaveFileDialog1.FileName = "pdm nuovo"
        SaveFileDialog1.Filter = "File PDM (*.rtf )|*.rtf|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "rtf"
        ' Cancelling the dialog leaves nome_file as it was.
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ' SaveFile with only a path writes rich text, keeping the fonts pasted during
                ' generation. On failure the method returns before nome_file is updated.
                RTB_1.SaveFile(SaveFileDialog1.FileName)
            Catch ex As Exception
                MessageBox.Show("Errore nel salvataggio del file", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            nome_file = SaveFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Builds the controls first, then sets the window title from the shared program heading and
    ''' passes the finished form and 96 to the helper, which therefore sees every control already
    ''' created.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da progettazione Windows Form.

        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        Me.Text = g_dp.IntestazioneProgramma

        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Closes the form only after a Yes to the confirmation; No leaves everything as it is.
    ''' </summary>
    Private Sub btn_plinti_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_plinti_annulla.Click
        Dim imb As DialogResult
        imb = MessageBox.Show("Chiudere il programma?", g_dp.TitoloProg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If imb = System.Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the general-data dialog modally and waits for it to close. If general data is part of
    ''' the report, Vis_tasto then flags the text as outdated, since the dialog may have changed the
    ''' values that block prints; before the first generation this has no effect.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim f1 As New DatiGenerali
        f1.ShowDialog(Me)
        If cb_dg.Checked Then Vis_tasto()


    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RTB_1.ZoomFactor = 2
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RTB_1.ZoomFactor = 1
    End Sub

    ''' <summary>
    ''' Nud is a percentage: ZoomFactor = Value / 100, so 150 zooms RTB_1 to 1.5. CSng converts the
    ''' Decimal quotient to the Single the property takes.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nud.ValueChanged
        RTB_1.ZoomFactor = CSng(Nud.Value / 100)
    End Sub

    ''' <summary>
    ''' Checks every option. Each box that actually changes fires its CheckedChanged handler, so
    ''' once text exists this marks it outdated; boxes already checked fire nothing.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        cb_00.Checked = True
        cb_dg.Checked = True
        cb_in.Checked = True
        cb_01.Checked = True
        cb_02.Checked = True
        cb_03.Checked = True
        cb_04.Checked = True
        cb_05.Checked = True
        cb_06.Checked = True
        cb_07.Checked = True
        cb_08.Checked = True
        cb_09.Checked = True
        cb_10.Checked = True
        cb_11.Checked = True
        cb_12.Checked = True
        cb_13.Checked = True
        cb_14.Checked = True
        cb_15.Checked = True
        cb_16.Checked = True
        cb_17.Checked = True
        cb_18.Checked = True
        cb_19.Checked = True
        cb_20.Checked = True
        cb_21.Checked = True
        cb_22.Checked = True
        cb_23.Checked = True
        cb_24.Checked = True
        cb_25.Checked = True
        cb_26.Checked = True
        cb_27.Checked = True
        cb_28.Checked = True
        cb_29.Checked = True
        cb_30.Checked = True
        cb_31.Checked = True
        cb_32.Checked = True
        cb_33.Checked = True

       
    End Sub

    ''' <summary>
    ''' Unchecks every option, with the same CheckedChanged side effects as the select-all button.
    ''' </summary>
    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        cb_00.Checked = False
        cb_dg.Checked = False
        cb_in.Checked = False
        cb_01.Checked = False
        cb_02.Checked = False
        cb_03.Checked = False
        cb_04.Checked = False
        cb_05.Checked = False
        cb_06.Checked = False
        cb_07.Checked = False
        cb_08.Checked = False
        cb_09.Checked = False
        cb_10.Checked = False
        cb_11.Checked = False
        cb_12.Checked = False
        cb_13.Checked = False
        cb_14.Checked = False
        cb_15.Checked = False
        cb_16.Checked = False
        cb_17.Checked = False
        cb_18.Checked = False
        cb_19.Checked = False
        cb_20.Checked = False
        cb_21.Checked = False
        cb_22.Checked = False
        cb_23.Checked = False
        cb_24.Checked = False
        cb_25.Checked = False
        cb_26.Checked = False
        cb_27.Checked = False
        cb_28.Checked = False
        cb_29.Checked = False
        cb_30.Checked = False
        cb_31.Checked = False
        cb_32.Checked = False
        cb_33.Checked = False



    End Sub

    ''' <summary>
    ''' Common reaction to any selection change. Only after a first generation (Vis True) it
    ''' highlights the show button, sets cambiato, shows the reload panel and forgets the saved file
    ''' name. Every CheckedChanged handler in this form and the general-data button lead here.
    ''' </summary>
    Private Sub Vis_tasto()
        If Vis Then
            bt_vis.BackColor = Color.LightGreen
            cambiato = True
            p_rld.Visible = True
            nome_file = ""
        End If
    End Sub

    ''' <summary>
    ''' The CheckedChanged handlers from here on all call Vis_tasto; their names do not always match
    ''' the box they serve, so the Handles clause is what decides which checkbox triggers each one.
    ''' </summary>
    Private Sub cb_00_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_00.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_in_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_in.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_dg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_dg.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_01.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_02.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_03.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_04.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_05.CheckedChanged
        Vis_tasto()
    End Sub

    ''' <summary>
    ''' Handles cb_11 despite its name; cb_06 is served by cb_08_CheckedChanged below, and the other
    ''' renamed handlers follow the same pattern.
    ''' </summary>
    Private Sub cb_06_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_11.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_07_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_07.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_08_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_06.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_09_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_08.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_15.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_16.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_17.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_18.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_19.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_20.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_21.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_22.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_23.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_24.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_25.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_26.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_27.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_28.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_29.CheckedChanged
        Vis_tasto()
    End Sub

    ''' <summary>
    ''' Clicking the reload panel, which Vis_tasto shows, regenerates the text directly, without
    ''' disabling bt_vis as the button handler does.
    ''' </summary>
    Private Sub p_rld_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles p_rld.MouseClick
        aggiornaTesto()
    End Sub

    Private Sub cb_14_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_14.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_13_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_13.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_12_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_12.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_10_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_10.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_09_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_09.CheckedChanged
        Vis_tasto()
    End Sub
    ''' <summary>
    ''' Opens the text of section ind, the file FileRTF gives in the custom folder, with the
    ''' program the shell associates with its extension.
    ''' </summary>
    Private Sub ApriFileRtf(ByVal ind As Integer)
        ' Uses the same FileRTF choice as the build, so a right-click opens the _U_ variant when
        ' it was found at load. The existence check gives a plain message before the shell is
        ' asked to open anything.
        Dim percorso As String = g_dp.DirCustom & "\RentaNo\" & FileRTF(ind)
        If Not File.Exists(percorso) Then
            MessageBox.Show("file non trovato...", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Try
                ' Failures raised while starting the associated program are caught and reported,
                ' so a missing file association does not leave the handler.
                System.Diagnostics.Process.Start(percorso)
            Catch ex As Exception
                MessageBox.Show("Errore nel caricamento del file", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Right-clicking a section checkbox opens that section's source file; left clicks are ignored
    ''' here and keep toggling the box as usual.
    ''' </summary>
    Private Sub cb_00_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_00.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(0)
    End Sub

    Private Sub cb_01_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_01.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(1)
    End Sub

    Private Sub cb_30_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_30.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_31.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_32.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_33.CheckedChanged
        Vis_tasto()
    End Sub

    Private Sub cb_02_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_02.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(2)
    End Sub

    Private Sub cb_03_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_03.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(3)
    End Sub


    Private Sub cb_04_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_04.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(4)
    End Sub

    Private Sub cb_05_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_05.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(5)
    End Sub

    Private Sub cb_06_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_06.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(6)
    End Sub

    Private Sub cb_07_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_07.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(7)
    End Sub

    Private Sub cb_08_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_08.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(8)
    End Sub

    Private Sub cb_09_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_09.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(9)
    End Sub

    Private Sub cb_10_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_10.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(10)
    End Sub

    Private Sub cb_11_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_11.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(11)
    End Sub

    Private Sub cb_12_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_12.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(12)
    End Sub

    Private Sub cb_13_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_13.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(13)
    End Sub

    Private Sub cb_14_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_14.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(14)
    End Sub

    Private Sub cb_15_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_15.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(15)
    End Sub

    Private Sub cb_16_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_16.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(16)
    End Sub

    Private Sub cb_17_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_17.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(17)
    End Sub

    Private Sub cb_18_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_18.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(18)
    End Sub

    Private Sub cb_19_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_19.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(19)
    End Sub

    Private Sub cb_20_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_20.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(20)
    End Sub

    Private Sub cb_21_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_21.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(21)
    End Sub

    Private Sub cb_22_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_22.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(22)
    End Sub

    Private Sub cb_23_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_23.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(23)
    End Sub

    Private Sub cb_24_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_24.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(24)
    End Sub

    Private Sub cb_25_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_25.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(25)
    End Sub

    Private Sub cb_26_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_26.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(26)
    End Sub

    Private Sub cb_27_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_27.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(27)
    End Sub

    Private Sub cb_28_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_28.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(28)
    End Sub

    Private Sub cb_29_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_29.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(29)
    End Sub

    Private Sub cb_30_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_30.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(30)
    End Sub

    Private Sub cb_31_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_31.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(31)
    End Sub

    Private Sub cb_32_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_32.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(32)
    End Sub

    Private Sub cb_33_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_33.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then ApriFileRtf(33)
    End Sub

    ''' <summary>
    ''' Opens the last saved report with its associated program. nome_file is empty until a save
    ''' succeeds and is emptied again by a rebuild or a selection change, so in those cases the user
    ''' is asked to save first.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If nome_file = "" Then
            MessageBox.Show("Salvare prima il testo visualizzato.", g_dp.TitoloProg, MessageBoxButtons.OK)
        Else
            Dim path As String = nome_file
            ' A file moved or deleted after saving is caught here rather than by the shell.
            If Not File.Exists(path) Then
                MessageBox.Show("file non trovato...", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Try
                    System.Diagnostics.Process.Start(path)
                Catch ex As Exception
                    MessageBox.Show("Errore nel caricamento del file", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End If

    End Sub
End Class
