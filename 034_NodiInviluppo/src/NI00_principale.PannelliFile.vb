' Saves and reloads the settings of a panel for enveloping results at nodes, and copies them
' between the ni31_ fields and the form's controls. A save writes a header line and then one keyed
' value per setting, with loop counts taken from the current member and load-case counts. Loading
' a file refreshes the load-case rows, rebuilds the node and member lists and clears the results
' table, in that order. The refresh methods set ni41_disattivaclick to 1 while they change
' controls and back to 0 when they finish.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing.Drawing2D
Imports p_gest

Partial Public Class NI00_principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ritorno starts at 1 and becomes 0 only when writing throws, after a message box names the
    ''' file. The first line comes from vg4_salvaFilePrimaRiga_ with the panel's tag. After that,
    ''' each value is written through SalvaDatoFile with a key name.
    ''' </summary>
    Public Sub ni10_fil_salvafile(ByVal nomout As String, ByRef ritorno As Integer)
        ritorno = 1
        Dim i As Integer

        Try
            Using scritto As System.IO.StreamWriter = New System.IO.StreamWriter(nomout)
                scritto.WriteLine(vg4_salvaFilePrimaRiga_("pannello_nodi_inviluppo", "non_presente", 0))
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_descrizione, "ni31_descrizione", "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_nomenodobase, "ni31_nomenodobase", "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_numeroastebase, "ni31_numeroastebase", "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_sel_tiposelezione, "ni31_sel_tiposelezione", "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_sel_stringanominodi, "ni31_sel_stringanominodi", "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_sel_nodiPunDes, "ni31_sel_nodiPunDes", "")

                ' Only the first ni31_numeroastebase member entries are written, so the number of
                ' keyed member entries follows the count at save time. Str(i) adds a leading
                ' space, so index 2 gives the key "ni31_nomiastebase 2".
                For i = 0 To ni31_numeroastebase - 1
                    VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_nomiastebase(i), "ni31_nomiastebase" & Str(i), "")
                    VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_sel_stringanomiaste(i), "ni31_sel_stringanomiaste" & Str(i), "")
                    VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_sel_astePundes(i), "ni31_sel_astePundes" & Str(i), "")
                Next i

                ' The keys written after this loop reuse i as the loop left it, which is
                ' ni31_numeroastebase. The names therefore depend on that count. For example, with
                ' 3 members the key is "ni31_assiris_coordsuNodobase 3".
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_coordsuNodobase, "ni31_assiris_coordsuNodobase" & Str(i), "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_reazioni, "ni31_assiris_reazioni" & Str(i), "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_tipo, "ni31_assiris_tipo" & Str(i), "")
                ' The origin and the X and Y axes have three components each, indexes 0 to 2. Once
                ' the loop ends, i is 3, and the two keys after it use that value.
                For i = 0 To 2
                    VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_origine(i), "ni31_assiris_origine" & Str(i), "")
                    VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_X(i), "ni31_assiris_X" & Str(i), "")
                    VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_Y(i), "ni31_assiris_Y" & Str(i), "")
                Next i
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_nomeasta, "ni31_assiris_nomeasta" & Str(i), "")
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_assiris_fineasta, "ni31_assiris_fineasta" & Str(i), "")

                ' One active flag is written for each load case in ni32_casi3d. The
                ' ni31_cas_sesattivo key then carries the case count.
                For i = 0 To ni32_casi3d.nrocas_cas - 1
                    VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_cas_attivo(i), "ni31_cas_attivo" & Str(i), "")
                Next i
                VarBan.VarieBanali.SalvaDatoFile(scritto, ni31_cas_sesattivo, "ni31_cas_sesattivo" & Str(i), "")

                scritto.Close()
            End Using

        Catch ex As Exception
            MsgBox("Errore in scrittura del file " & nomout & vbCr & "Messaggio: " & ex.Message, MsgBoxStyle.Exclamation, gest.Gestionale.ge2_TITOLOPROG)
            ritorno = 0
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' The radio buttons map to the code stored in ni31_sel_tiposelezione: 0 for by name, 1 for by
    ''' description, and 2 otherwise. The whole node panel is then redrawn so that the inputs are
    ''' enabled to match.
    ''' </summary>
    Public Sub ni10_pnn2_aggiornatiposelezione()
        If selezPerNome_c.Checked Then
            ni31_sel_tiposelezione = 0
        ElseIf selezPerDescr_c.Checked Then
            ni31_sel_tiposelezione = 1
        Else
            ni31_sel_tiposelezione = 2
        End If
        ni10_pnn2_aggiorna_pannello_datinodi()
    End Sub

    ''' <summary>
    ''' When impostazioniiniziali is 1, the description lists are rebuilt even if their counts have
    ''' not changed. The load path passes 1 for this.
    ''' </summary>
    Public Sub ni10_pnn2_aggiorna_pannello_datinodi(Optional ByRef impostazioniiniziali As Integer = 0)
        Dim i As Integer
        Dim y As Integer
        Dim abilitamodicanominodibase As Boolean
        Dim abilitamodicanomiaste As Boolean
        Dim abilitamodificaris As Boolean

        ' The flag stays at 1 for as long as this method sets control values, and returns to 0 on
        ' the last line.
        ni41_disattivaclick = 1

        ' The items are the counts 0 to 5, so the list index equals the member count and
        ' ni31_numeroastebase must stay within 0 to 5. The list is built once; the selection
        ' follows the count on every refresh, also after a file is loaded.
        If c_nroastebase.Items.Count <> 6 Then
            c_nroastebase.Items.Clear()
            For i = 0 To 5
                c_nroastebase.Items.Add(CStr(i))
            Next i
        End If
        c_nroastebase.SelectedIndex = ni31_numeroastebase

        ' The stored code sets all three radio buttons explicitly. Any value other than 0 or 1 is
        ' shown as base node only.
        If ni31_sel_tiposelezione = 0 Then
            selezPerNome_c.Checked = True
            selezPerDescr_c.Checked = False
            soloNodoBase_c.Checked = False
        ElseIf ni31_sel_tiposelezione = 1 Then
            selezPerNome_c.Checked = False
            selezPerDescr_c.Checked = True
            soloNodoBase_c.Checked = False
        Else
            selezPerNome_c.Checked = False
            selezPerDescr_c.Checked = False
            soloNodoBase_c.Checked = True
        End If

        c_descrizione.Text = ni31_descrizione

        c_nomenodobase.Text = ni31_nomenodobase
        c_stringanominodi.Text = ni31_sel_stringanominodi

        ' List entries are numbered from 1, as in "1) text". The list is rebuilt whenever its size
        ' differs from nrodesnod.
        If c_nodipundes.Items.Count <> ni32_desnod3d.nrodesnod Or impostazioniiniziali = 1 Then
            c_nodipundes.Items.Clear()
            For i = 0 To ni32_desnod3d.nrodesnod - 1
                c_nodipundes.Items.Add(CStr(i + 1) & ") " & ni32_desnod3d.descrNod(i))
            Next i
        End If
        ' A stored selection that points past the end of the list falls back to the first entry.
        If ni31_sel_nodiPunDes >= c_nodipundes.Items.Count Then ni31_sel_nodiPunDes = 0
        c_nodipundes.SelectedIndex = ni31_sel_nodiPunDes

        c_stringanominodi.Enabled = selezPerNome_c.Checked
        c_nodipundes.Enabled = selezPerDescr_c.Checked

        ' There are five rows of member controls. Row i is visible only when i <
        ' ni31_numeroastebase. Text and selections are still loaded into the hidden rows, so their
        ' values stay in the arrays.
        For i = 0 To 4
            If i < ni31_numeroastebase Then
                abilitamodicanominodibase = True
            Else
                abilitamodicanominodibase = False
            End If
            clabelastabase_(i).Visible = abilitamodicanominodibase
            cnomeastabase_(i).Visible = abilitamodicanominodibase
            cstringanomiaste_(i).Visible = abilitamodicanominodibase
            castepundes_(i).Visible = abilitamodicanominodibase
            cstringanomiaste_(i).Enabled = selezPerNome_c.Checked
            castepundes_(i).Enabled = selezPerDescr_c.Checked
            cnomeastabase_(i).Text = ni31_nomiastebase(i)
            cstringanomiaste_(i).Text = ni31_sel_stringanomiaste(i)

            ' Each member row has its own copy of the member-description list, rebuilt on the same
            ' rule as the node list.
            If castepundes_(i).Items.Count <> ni32_desast3d.nrodesast Or impostazioniiniziali = 1 Then
                castepundes_(i).Items.Clear()
                For y = 0 To ni32_desast3d.nrodesast - 1
                    castepundes_(i).Items.Add(CStr(y + 1) & ") " & ni32_desast3d.descrAst(y))
                Next y
            End If
            If ni31_sel_astePundes(i) >= castepundes_(i).Items.Count Then ni31_sel_astePundes(i) = 0
            castepundes_(i).SelectedIndex = ni31_sel_astePundes(i)
        Next i

        c_rifris_coordsuNodobase.Checked = VarBan.VarieBanali.BooleanoDaIntero_(ni31_assiris_coordsuNodobase)
        c_rifris_reazioni.Checked = VarBan.VarieBanali.BooleanoDaIntero_(ni31_assiris_reazioni)

        ' Reference axis type 0 allows only the origin and the X and Y axes to be edited. Type 2
        ' allows only the pilot member's name and its start or end choice. Type 1 allows neither.
        If ni31_assiris_tipo = 0 Then
            c_rifris_dato.Checked = True
            abilitamodificaris = True
            abilitamodicanomiaste = False
        ElseIf ni31_assiris_tipo = 1 Then
            c_rifris_globale.Checked = True
            abilitamodificaris = False
            abilitamodicanomiaste = False
        Else
            c_rifris_astapilota.Checked = True
            abilitamodificaris = False
            abilitamodicanomiaste = True
        End If
        For i = 0 To 2
            c_assirisOri_(i).Text = ni31_assiris_origine(i)
            c_assirisX_(i).Text = ni31_assiris_X(i)
            c_assirisY_(i).Text = ni31_assiris_Y(i)
            c_assirisOri_(i).Enabled = abilitamodificaris
            c_assirisX_(i).Enabled = abilitamodificaris
            c_assirisY_(i).Enabled = abilitamodificaris
        Next i
        c_rifris_nomeasta.Text = ni31_assiris_nomeasta
        c_rifris_fine.Checked = VarBan.VarieBanali.BooleanoDaIntero_(ni31_assiris_fineasta)
        ' The start option is derived from the end option, so one stored value,
        ' ni31_assiris_fineasta, drives both.
        c_rifris_inizio.Checked = VarBan.VarieBanali.invertiScelta(c_rifris_fine.Checked)

        c_rifris_nomeasta.Enabled = abilitamodicanomiaste
        c_rifris_inizio.Enabled = abilitamodicanomiaste
        c_rifris_fine.Enabled = abilitamodicanomiaste

        ni41_disattivaclick = 0
    End Sub

    ''' <summary>
    ''' Hides the table title and empties the total and the result rows. The load path calls it so
    ''' that earlier results do not sit beside the newly loaded settings.
    ''' </summary>
    Public Sub NI10_pnn2_annullarisultati_pannello()
        c_titoloTabella.Visible = False
        c_soltot.Text = ""
        c_tabellarisultati.Items.Clear()
    End Sub


    ''' <summary>
    ''' puncas is the zero-based index of the first case shown. At -1 it is read back from the index
    ''' box of the first row, which shows it one-based.
    ''' </summary>
    Public Sub NI10_pnn2_aggiorna_pannello_sollecitazioni(Optional ByVal puncas As Integer = -1)
        Dim i, puncas1 As Integer

        ' With no load cases the panel has nothing to show, so the form closes. The method exits
        ' before the click flag is touched.
        If ni32_casi3d.nrocas_cas < 1 Then
            MsgBox("Sollecitazioni assenti.", MsgBoxStyle.Information, gest.Gestionale.ge2_TITOLOPROG)
            Me.Close()
            Exit Sub
        End If

        ni41_disattivaclick = 1

        If puncas = -1 Then
            puncas = Val(cindice_(0).Text) - 1
        End If

        c_nrocas.Text = ni32_casi3d.nrocas_cas

        ' Entry 0 is "tutti" and entry k is combination k. The list index therefore equals
        ' ni31_cas_sesattivo, where 0 means all. A stored value above ni11_nromaxSes_ resets to 0.
        If c_sesOper.Items.Count <> ni11_nromaxSes_() Then
            c_sesOper.Items.Clear()
            c_sesOper.Items.Add("tutti")
            For i = 0 To ni11_nromaxSes_() - 1
                c_sesOper.Items.Add(CStr(i + 1))
            Next i
        End If
        If ni31_cas_sesattivo > ni11_nromaxSes_() Then ni31_cas_sesattivo = 0
        c_sesOper.SelectedIndex = ni31_cas_sesattivo

        ' Clamps the first row so that the last page is full. For example, with 25 cases and
        ' NI40_NRORIG_CASI = 10, a request for 20 becomes 15 and cases 16 to 25 are shown. Fewer
        ' cases than the page gives a negative value, which the Max then raises to 0.
        puncas = System.Math.Min(puncas, ni32_casi3d.nrocas_cas - NI40_NRORIG_CASI)
        puncas = System.Math.Max(puncas, 0)

        ' Ten rows are filled from puncas onward, and rows that fall past the last case are
        ' hidden.
        For i = 0 To 9
            puncas1 = puncas + i
            If puncas1 < ni32_casi3d.nrocas_cas Then
                cselcas_(i).Checked = VarBan.VarieBanali.BooleanoDaIntero_(ni31_cas_attivo(puncas1))
                cindice_(i).Text = puncas1 + 1
                cnome_(i).Text = ni32_casi3d.nomcas_cas(puncas1)
                cnses_(i).Text = ni32_casi3d.nroses_cas(puncas1)
                cdes_(i).Text = ni32_casi3d.descas_cas(puncas1)
                ' The check type is taken from the TIPOVER entry in the case's extra information.
                ' " (sis)" is added when casoSluSismico_ returns 1.
                ctipver_(i).Text = VarBan.VarieBanali.estraistringadiretto_(ni32_casi3d.infagg_cas(puncas1), "TIPOVER", "", 0, 0)
                If ni32_casi3d.casoSluSismico_(puncas1) = 1 Then
                    ctipver_(i).Text += " (sis)"
                End If

                cselcas_(i).Visible = True
                cindice_(i).Visible = True
                cnome_(i).Visible = True
                cnses_(i).Visible = True
                cdes_(i).Visible = True
                ctipver_(i).Visible = True
            Else
                cselcas_(i).Visible = False
                cindice_(i).Visible = False
                cnome_(i).Visible = False
                cnses_(i).Visible = False
                cdes_(i).Visible = False
                ctipver_(i).Visible = False
            End If
        Next i

        ' Maximum is the case count minus 1 and LargeChange is the page size. In Windows Forms the
        ' highest value a user can scroll to is Maximum - LargeChange + 1, which equals the clamp
        ' limit used above.
        If ni32_casi3d.nrocas_cas > NI40_NRORIG_CASI Then
            c_Vscroll1.Visible = True
            c_Vscroll1.Minimum = 0
            c_Vscroll1.Maximum = ni32_casi3d.nrocas_cas - 1
            c_Vscroll1.LargeChange = NI40_NRORIG_CASI
            c_Vscroll1.Value = puncas
        Else
            c_Vscroll1.Visible = False
        End If

        ni41_disattivaclick = 0
    End Sub


    ''' <summary>
    ''' The global option is tested first and the given-axes option second. Any other state is
    ''' stored as the pilot-member type 2. The node panel is then redrawn to enable the matching
    ''' inputs.
    ''' </summary>
    Public Sub NI10_pnn2_aggiorna_pannello_riferimento_risultati()
        If c_rifris_globale.Checked Then
            ni31_assiris_tipo = 1
        ElseIf c_rifris_dato.Checked Then
            ni31_assiris_tipo = 0
        Else
            ni31_assiris_tipo = 2
        End If
        ni10_pnn2_aggiorna_pannello_datinodi()
    End Sub


    'Trasferisce le impostazioni di una setup precedentemente salvati
    Private Sub apri_c_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles apri_c.Click

        Dim nomscelto As String = ""
        Dim formlettura As System.Windows.Forms.OpenFileDialog
        Dim ris As Integer

        formlettura = New System.Windows.Forms.OpenFileDialog

        formlettura.InitialDirectory = gest.Gestionale.ge2_dir.dirlav
        formlettura.FileName = ".nin"
        formlettura.Filter = "NODI INVILUPPO  (*.NIN)|*.NIN"
        formlettura.Title = "APRI BACKUP - IMPOSTAZIONI PANNELLO DATI"
        formlettura.ShowDialog()
        nomscelto = formlettura.FileName

        ' A cancelled dialog leaves the preset name with no folder separator, so this check is the
        ' only cancel test. The dialog result is not used.
        If InStr(nomscelto, IO.Path.DirectorySeparatorChar) = 0 Then Exit Sub
        ' ris = 0 leaves the panel unchanged. Otherwise, the cases are shown from the first one
        ' and the lists are rebuilt through the argument 1, because descriptions may differ even
        ' when counts match.
        ni10_fil_aprifile(nomscelto, ris)
        If ris = 0 Then Exit Sub

        NI10_pnn2_aggiorna_pannello_sollecitazioni(0)
        ni10_pnn2_aggiorna_pannello_datinodi(1)
        NI10_pnn2_annullarisultati_pannello()
    End Sub

    'Salva le impostazioni della setup nel formato di default
    Private Sub salva_c_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles salva_c.Click
        Dim nomscelto As String = ""
        Dim formlettura As System.Windows.Forms.SaveFileDialog
        Dim ris As Integer

        formlettura = New System.Windows.Forms.SaveFileDialog

        formlettura.InitialDirectory = gest.Gestionale.ge2_dir.dirlav
        formlettura.FileName = "ni_backup.nin"
        formlettura.Filter = "NODI INVILUPPO  (*.NIN)|*.NIN"
        formlettura.Title = "SALVA BACKUP - IMPOSTAZIONE PANNELLO DATI"
        formlettura.ShowDialog()
        nomscelto = formlettura.FileName

        ' Cancelling leaves "ni_backup.nin" with no folder separator, so nothing is saved.
        If InStr(nomscelto, IO.Path.DirectorySeparatorChar) = 0 Then Exit Sub
        ' The result in ris is not checked here, because any failure has already been reported by
        ' ni10_fil_salvafile.
        ni10_fil_salvafile(nomscelto, ris)
        Exit Sub
    End Sub

End Class
