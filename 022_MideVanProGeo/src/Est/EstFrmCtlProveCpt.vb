Imports System.IO

Namespace Global.MideVan

    ''' <summary>
    ''' Gestione delle prove CPT di una cartella (archivio ProveCpt.ctl): elenco delle prove, con
    ''' quella predefinita che i programmi importano, e per la prova scelta nome, note e letture
    ''' (quota, resistenza di punta qc, attrito laterale fs). Se l'importazione è attiva si
    ''' aggiungono le prove dell'archivio di un'altra cartella (la cartella d'importazione).
    ''' </summary>
    Public Class EstFrmCtlProveCpt
        Inherits Form

        ''' <summary>
        ''' Used as the caption of every message box and, through CtlTitoloProg, as the prefix of
        ''' the form title.
        ''' </summary>
        Private m_tit As String = String.Empty
        Private m_dir As String = String.Empty
        Private m_dirimp As String = String.Empty
        Private m_imp As Boolean
        ''' <summary>
        ''' In-memory working copy. Edits reach disk only through CtlSalva, so Annulla discards
        ''' them.
        ''' </summary>
        Private m_arc As New CtlArchivio(Of CtlProvaCpt)
        ''' <summary>
        ''' Starts True so that events raised while the constructor builds the controls are ignored.
        ''' It is cleared at the end of the constructor.
        ''' </summary>
        Private m_eventoff As Boolean = True

        ''' <summary>
        ''' Row i of this list is always the proof at index i of m_arc.Elementi, because
        ''' CtlAggiornaElenco rebuilds it from the archive.
        ''' </summary>
        Friend WithEvents c_lis As New ListBox
        Friend WithEvents c_nuo As New Button
        Friend WithEvents c_eli As New Button
        Friend WithEvents c_pre As New Button
        Friend WithEvents c_imp As New Button
        Friend WithEvents c_nom As New TextBox
        Friend WithEvents c_not As New TextBox
        Friend WithEvents c_gri As New DataGridView
        Friend WithEvents c_ok As New Button
        Friend WithEvents c_ann As New Button
        Friend c_dlgimp As New OpenFileDialog

        Public Sub New()
            MyBase.New()
            Me.Text = "Prove CPT"
            Me.ClientSize = New Size(720, 480)
            Me.MinimumSize = New Size(560, 380)
            Dim tab As New TableLayoutPanel
            tab.Dock = DockStyle.Fill
            tab.ColumnCount = 2
            tab.RowCount = 2
            tab.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 240))
            tab.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            tab.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            tab.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
            'elenco delle prove con i comandi
            Dim pl As New Panel
            pl.Dock = DockStyle.Fill
            Dim bl As New FlowLayoutPanel
            bl.Dock = DockStyle.Bottom
            bl.Height = 64
            c_nuo.Text = "Nuova"
            c_eli.Text = "Elimina"
            c_pre.Text = "Predefinita"
            c_imp.Text = "Importa..."
            bl.Controls.AddRange(New Control() {c_nuo, c_eli, c_pre, c_imp})
            c_lis.Dock = DockStyle.Fill
            c_lis.IntegralHeight = False
            pl.Controls.Add(c_lis)
            pl.Controls.Add(bl)
            tab.Controls.Add(pl, 0, 0)
            'dati della prova
            Dim pd As New TableLayoutPanel
            pd.Dock = DockStyle.Fill
            pd.ColumnCount = 2
            pd.RowCount = 3
            pd.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 60))
            pd.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            pd.RowStyles.Add(New RowStyle(SizeType.Absolute, 28))
            pd.RowStyles.Add(New RowStyle(SizeType.Absolute, 28))
            pd.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            pd.Controls.Add(New Label With {.Text = "Nome:", .AutoSize = True}, 0, 0)
            c_nom.Dock = DockStyle.Fill
            pd.Controls.Add(c_nom, 1, 0)
            pd.Controls.Add(New Label With {.Text = "Note:", .AutoSize = True}, 0, 1)
            c_not.Dock = DockStyle.Fill
            pd.Controls.Add(c_not, 1, 1)
            c_gri.Dock = DockStyle.Fill
            c_gri.Columns.Add("z", "Quota")
            c_gri.Columns.Add("qc", "qc")
            c_gri.Columns.Add("fs", "fs")
            c_gri.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            pd.Controls.Add(c_gri, 0, 2)
            pd.SetColumnSpan(c_gri, 2)
            tab.Controls.Add(pd, 1, 0)
            'conferma
            Dim bo As New FlowLayoutPanel
            bo.Dock = DockStyle.Fill
            bo.FlowDirection = FlowDirection.RightToLeft
            c_ann.Text = "Annulla"
            c_ok.Text = "OK"
            bo.Controls.AddRange(New Control() {c_ann, c_ok})
            tab.Controls.Add(bo, 0, 1)
            tab.SetColumnSpan(bo, 2)
            Me.Controls.Add(tab)
            Me.AcceptButton = c_ok
            Me.CancelButton = c_ann
            ' The filter accepts only files with the exact archive name, so importing reads
            ' another folder's archive file.
            c_dlgimp.Filter = "Archivio prove CPT (" & EstCtlPredefinite.FILE_PROVE_CPT & ")|" & EstCtlPredefinite.FILE_PROVE_CPT
            m_eventoff = False
        End Sub

#Region "Proprietà"
        Public Property CtlTitoloProg As String
            Get
                Return m_tit
            End Get
            Set(ByVal value As String)
                m_tit = value
                Me.Text = value & " - Prove CPT"
            End Set
        End Property

        ''' <summary>Cartella dell'archivio delle prove gestite; assegnarla le legge.</summary>
        Public Property CtlCartellaDati As String
            Get
                Return m_dir
            End Get
            Set(ByVal value As String)
                ' Assigning a folder reloads the archive from it. A missing file gives an empty
                ' archive silently, while an unreadable one gives an empty archive with a warning.
                ' The first proof, if any, is then selected.
                m_dir = value
                Try
                    m_arc = CtlArchivio(Of CtlProvaCpt).Carica(NomeArchivio(m_dir))
                Catch ex As Exception
                    m_arc = New CtlArchivio(Of CtlProvaCpt)
                    MessageBox.Show("Impossibile leggere l'archivio delle prove: " & ex.Message, m_tit, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
                CtlAggiornaElenco(If(m_arc.Elementi.Count > 0, 0, -1))
            End Set
        End Property

        Public Property CtlCartellaImportazione As String
            Get
                Return m_dirimp
            End Get
            Set(ByVal value As String)
                m_dirimp = value
            End Set
        End Property

        Public Property CtlAttivaImportazione As Boolean
            Get
                Return m_imp
            End Get
            Set(ByVal value As Boolean)
                m_imp = value
                c_imp.Enabled = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' The same file name that EstCtlPredefinite reads when the programs look for the default
        ''' proof.
        ''' </summary>
        Friend Shared Function NomeArchivio(ByVal cartella As String) As String
            Return Path.Combine(cartella, EstCtlPredefinite.FILE_PROVE_CPT)
        End Function

#Region "Aggiornamento"
        ''' <summary>
        ''' Rebuilds the list from the archive. Unnamed proofs show as "Prova n", counted from 1,
        ''' and the default one gets a suffix. A sel outside 0 to Count-1 leaves nothing selected;
        ''' for example, -1 with three proofs disables the detail fields.
        ''' </summary>
        Private Sub CtlAggiornaElenco(ByVal sel As Integer)
            m_eventoff = True
            c_lis.Items.Clear()
            For i As Integer = 0 To m_arc.Elementi.Count - 1
                Dim s As String = If(String.IsNullOrEmpty(m_arc.Elementi(i).Nome), "Prova " & (i + 1).ToString, m_arc.Elementi(i).Nome)
                If i = m_arc.IndicePredefinito Then s &= " (predefinita)"
                c_lis.Items.Add(s)
            Next
            ' Setting SelectedIndex under the flag does not fire CtlAggiornaProva here. It is
            ' called once, explicitly, after the flag is cleared.
            If sel >= 0 AndAlso sel < c_lis.Items.Count Then c_lis.SelectedIndex = sel
            m_eventoff = False
            CtlAggiornaProva()
        End Sub

        Private Sub CtlAggiornaProva()
            ' The flag stops c_nom_TextChanged while the boxes are filled. Otherwise setting the
            ' name would write the previous proof's note, still in c_not, into the newly selected
            ' proof.
            m_eventoff = True
            Dim i As Integer = c_lis.SelectedIndex
            c_nom.Enabled = i >= 0
            c_not.Enabled = i >= 0
            c_gri.Enabled = i >= 0
            c_eli.Enabled = i >= 0
            c_pre.Enabled = i >= 0
            c_gri.Rows.Clear()
            If i < 0 Then
                c_nom.Text = String.Empty
                c_not.Text = String.Empty
            Else
                Dim p As CtlProvaCpt = m_arc.Elementi(i)
                c_nom.Text = p.Nome
                c_not.Text = p.Note
                ' Rows follow the proof's stored order, which CptAggiungi keeps by decreasing
                ' quota.
                For k As Integer = 0 To p.CptNumero - 1
                    c_gri.Rows.Add(p.Dato(k).z, p.Dato(k).Qc, p.Dato(k).Fs)
                Next
            End If
            m_eventoff = False
        End Sub

        ''' <summary>Riporta nella prova scelta le letture della griglia (le righe incomplete non contano).</summary>
        Private Sub CtlLeggiGriglia()
            ' Rebuilds the selected proof from the grid. Rows whose z or qc do not parse in the
            ' current culture are dropped, and an unparsable fs becomes 0. Because CptAggiungi
            ' inserts by quota, rows typed as z 0, -2, -1 are stored as 0, -1, -2, while the grid
            ' keeps the typed order until it is reloaded.
            Dim i As Integer = c_lis.SelectedIndex
            If i < 0 Then Return
            Dim p As CtlProvaCpt = m_arc.Elementi(i)
            p.CptSvuota()
            For Each r As DataGridViewRow In c_gri.Rows
                If r.IsNewRow Then Continue For
                Dim z, qc, fs As Double
                If Double.TryParse(CStr(r.Cells(0).Value), z) AndAlso Double.TryParse(CStr(r.Cells(1).Value), qc) Then
                    Double.TryParse(CStr(r.Cells(2).Value), fs)
                    p.CptAggiungi(z, qc, fs)
                End If
            Next
        End Sub
#End Region

#Region "Comandi"
        ''' <summary>Aggiunge una prova vuota e la sceglie.</summary>
        Friend Sub CtlNuovaProva()
            ' The name comes from the count: with three proofs the new one is "Prova 4", even if
            ' that name is already used.
            Dim p As New CtlProvaCpt
            p.Nome = "Prova " & (m_arc.Elementi.Count + 1).ToString
            m_arc.Elementi.Add(p)
            CtlAggiornaElenco(m_arc.Elementi.Count - 1)
        End Sub

        ''' <summary>Aggiunge all'archivio le prove dell'archivio nf.</summary>
        Friend Function CtlImporta(ByVal nf As String) As Integer
            ' A missing file yields an empty archive and imports nothing, while a read failure
            ' throws to the caller. Clones keep the imported proofs independent of the loaded
            ' archive, and its default index is not taken over.
            Dim a As CtlArchivio(Of CtlProvaCpt) = CtlArchivio(Of CtlProvaCpt).Carica(nf)
            For Each p As CtlProvaCpt In a.Elementi
                m_arc.Elementi.Add(p.Clone)
            Next
            ' The last proof is selected, which is the last imported one, or the previously last
            ' one if nothing came in.
            CtlAggiornaElenco(m_arc.Elementi.Count - 1)
            Return a.Elementi.Count
        End Function

        ''' <summary>Salva l'archivio nella cartella dei dati.</summary>
        Friend Sub CtlSalva()
            ' Pending grid edits are committed first. The folder is created if missing, and the
            ' archive file is then rewritten as a whole.
            CtlLeggiGriglia()
            If Not Directory.Exists(m_dir) Then Directory.CreateDirectory(m_dir)
            m_arc.Salva(NomeArchivio(m_dir))
        End Sub

        Private Sub c_lis_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_lis.SelectedIndexChanged
            If m_eventoff Then Exit Sub
            CtlAggiornaProva()
        End Sub

        Private Sub c_gri_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles c_gri.CellEndEdit
            ' After every edited cell the whole grid is read back into the selected proof.
            If m_eventoff Then Exit Sub
            CtlLeggiGriglia()
        End Sub

        ''' <summary>
        ''' One handler serves both boxes and writes both fields each time.
        ''' </summary>
        Private Sub c_nom_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_nom.TextChanged, c_not.TextChanged
            If m_eventoff OrElse c_lis.SelectedIndex < 0 Then Exit Sub
            m_arc.Elementi(c_lis.SelectedIndex).Nome = c_nom.Text
            m_arc.Elementi(c_lis.SelectedIndex).Note = c_not.Text
        End Sub

        Private Sub c_nuo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_nuo.Click
            ' The grid is committed before the list is rebuilt, since the rebuild reloads the grid
            ' from the new selection.
            CtlLeggiGriglia()
            CtlNuovaProva()
        End Sub

        Private Sub c_eli_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_eli.Click
            Dim i As Integer = c_lis.SelectedIndex
            If i < 0 Then Exit Sub
            If MessageBox.Show("Eliminare la prova " & m_arc.Elementi(i).Nome & "?", m_tit, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            m_arc.Elementi.RemoveAt(i)
            ' Keeps the default pointing at the same proof. Deleting the default clears it, and
            ' deleting one above it shifts it down; for example, default 3 and deleting 1 gives 2.
            ' The selection then stays at the same position or moves to the new last proof, or to
            ' -1 when the list is empty.
            If m_arc.IndicePredefinito = i Then
                m_arc.IndicePredefinito = -1
            ElseIf m_arc.IndicePredefinito > i Then
                m_arc.IndicePredefinito -= 1
            End If
            CtlAggiornaElenco(Math.Min(i, m_arc.Elementi.Count - 1))
        End Sub

        Private Sub c_pre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_pre.Click
            If c_lis.SelectedIndex < 0 Then Exit Sub
            ' The grid is committed before the rebuild that shows the new default marker.
            CtlLeggiGriglia()
            m_arc.IndicePredefinito = c_lis.SelectedIndex
            CtlAggiornaElenco(c_lis.SelectedIndex)
        End Sub

        Private Sub c_imp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_imp.Click
            c_dlgimp.InitialDirectory = m_dirimp
            c_dlgimp.FileName = EstCtlPredefinite.FILE_PROVE_CPT
            If c_dlgimp.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' Edits are committed before importing, because CtlImporta rebuilds the list and
            ' reloads the grid.
            CtlLeggiGriglia()
            Try
                CtlImporta(c_dlgimp.FileName)
            Catch ex As Exception
                MessageBox.Show("Impossibile importare le prove: " & ex.Message, m_tit, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' The form closes only when saving succeeds. On failure it stays open with the edits kept
        ''' in memory.
        ''' </summary>
        Private Sub c_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_ok.Click
            Try
                CtlSalva()
            Catch ex As Exception
                MessageBox.Show("Impossibile salvare le prove: " & ex.Message, m_tit, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub c_ann_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_ann.Click
            ' Nothing has been written since the folder was loaded, so cancelling leaves the
            ' archive on disk as it was.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub
#End Region

    End Class

End Namespace
