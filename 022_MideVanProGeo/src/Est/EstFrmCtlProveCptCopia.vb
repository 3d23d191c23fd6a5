Imports System.IO

Namespace Global.MideVan

    ''' <summary>
    ''' Copia delle prove CPT tra l'archivio della cartella principale (globale) e quello della
    ''' cartella secondaria (locale), nei due sensi: le prove scelte in un elenco sono aggiunte
    ''' all'altro archivio, che è salvato subito.
    ''' </summary>
    Public Class EstFrmCtlProveCptCopia
        Inherits Form

        ''' <summary>
        ''' Caption of every message box this form shows; set through CtlTitoloProg, so if a folder
        ''' is assigned before the title, a load warning shows an empty caption.
        ''' </summary>
        Private m_tit As String = String.Empty
        Private m_dir1 As String = String.Empty
        Private m_dir2 As String = String.Empty
        ''' <summary>
        ''' The two archives start empty and are replaced whenever a folder property is assigned;
        ''' m_arc1 always pairs with c_lis1 and m_arc2 with c_lis2.
        ''' </summary>
        Private m_arc1 As New CtlArchivio(Of CtlProvaCpt)
        Private m_arc2 As New CtlArchivio(Of CtlProvaCpt)

        Friend WithEvents c_lis1 As New ListBox
        Friend WithEvents c_lis2 As New ListBox
        Friend WithEvents c_cop12 As New Button
        Friend WithEvents c_cop21 As New Button
        Friend WithEvents c_chi As New Button
        Private c_tit1 As New Label
        Private c_tit2 As New Label

        ''' <summary>
        ''' Builds a three-by-three grid: folder titles on top, the two lists with a narrow button
        ''' column between them, and the close button on a bottom row spanning all three columns.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Text = "Copia delle prove CPT"
            Me.ClientSize = New Size(720, 440)
            Me.MinimumSize = New Size(520, 320)
            Dim tab As New TableLayoutPanel
            tab.Dock = DockStyle.Fill
            tab.ColumnCount = 3
            tab.RowCount = 3
            tab.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            tab.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
            tab.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
            tab.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
            tab.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            tab.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
            c_tit1.Dock = DockStyle.Fill
            c_tit2.Dock = DockStyle.Fill
            tab.Controls.Add(c_tit1, 0, 0)
            tab.Controls.Add(c_tit2, 2, 0)
            c_lis1.Dock = DockStyle.Fill
            c_lis2.Dock = DockStyle.Fill
            ' Extended selection lets Shift and Ctrl pick several tests, which CtlCopia copies
            ' together.
            c_lis1.SelectionMode = SelectionMode.MultiExtended
            c_lis2.SelectionMode = SelectionMode.MultiExtended
            c_lis1.IntegralHeight = False
            c_lis2.IntegralHeight = False
            tab.Controls.Add(c_lis1, 0, 1)
            tab.Controls.Add(c_lis2, 2, 1)
            Dim bc As New FlowLayoutPanel
            bc.Dock = DockStyle.Fill
            bc.FlowDirection = FlowDirection.TopDown
            c_cop12.Text = "Copia >>"
            c_cop21.Text = "<< Copia"
            c_cop12.Width = 100
            c_cop21.Width = 100
            bc.Controls.AddRange(New Control() {c_cop12, c_cop21})
            tab.Controls.Add(bc, 1, 1)
            c_chi.Text = "Chiudi"
            Dim bo As New FlowLayoutPanel
            bo.Dock = DockStyle.Fill
            bo.FlowDirection = FlowDirection.RightToLeft
            bo.Controls.Add(c_chi)
            tab.Controls.Add(bo, 0, 2)
            tab.SetColumnSpan(bo, 3)
            Me.Controls.Add(tab)
            ' Pressing Esc clicks c_chi, which closes the form.
            Me.CancelButton = c_chi
        End Sub

        Public Property CtlTitoloProg As String
            Get
                Return m_tit
            End Get
            Set(ByVal value As String)
                m_tit = value
                Me.Text = value & " - Copia delle prove CPT"
            End Set
        End Property

        ''' <summary>Cartella dell'archivio globale delle prove; assegnarla le legge.</summary>
        Public Property CtlCartellaPrincipale As String
            Get
                Return m_dir1
            End Get
            Set(ByVal value As String)
                m_dir1 = value
                ' Assigning the folder reloads its archive from disk and rebuilds the list, so
                ' list positions match archive positions from then on.
                m_arc1 = Carica(value)
                c_tit1.Text = "Prove globali (" & value & ")"
                Aggiorna(c_lis1, m_arc1)
            End Set
        End Property

        ''' <summary>Cartella dell'archivio locale delle prove; assegnarla le legge.</summary>
        Public Property CtlCartellaSecondaria As String
            Get
                Return m_dir2
            End Get
            Set(ByVal value As String)
                m_dir2 = value
                m_arc2 = Carica(value)
                c_tit2.Text = "Prove locali (" & value & ")"
                Aggiorna(c_lis2, m_arc2)
            End Set
        End Property

        ''' <summary>
        ''' On any read failure, warns the user and returns an empty archive, so the form stays
        ''' usable with an empty list for that side.
        ''' </summary>
        Private Function Carica(ByVal cartella As String) As CtlArchivio(Of CtlProvaCpt)
            Try
                Return CtlArchivio(Of CtlProvaCpt).Carica(EstFrmCtlProveCpt.NomeArchivio(cartella))
            Catch ex As Exception
                MessageBox.Show("Impossibile leggere l'archivio delle prove: " & ex.Message, m_tit, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return New CtlArchivio(Of CtlProvaCpt)
            End Try
        End Function

        ''' <summary>
        ''' Adds one item per archive element in order, so item index i is element i, which CtlCopia
        ''' relies on. An unnamed element is shown by its 1-based position: the third element with
        ''' no name appears as "Prova 3".
        ''' </summary>
        Private Shared Sub Aggiorna(ByVal lis As ListBox, ByVal arc As CtlArchivio(Of CtlProvaCpt))
            lis.Items.Clear()
            For i As Integer = 0 To arc.Elementi.Count - 1
                lis.Items.Add(If(String.IsNullOrEmpty(arc.Elementi(i).Nome), "Prova " & (i + 1).ToString, arc.Elementi(i).Nome))
            Next
        End Sub

        ''' <summary>
        ''' Copia le prove scelte dall'archivio principale al secondario (o viceversa) e salva
        ''' l'archivio che le riceve; restituisce il numero di prove copiate.
        ''' </summary>
        Friend Function CtlCopia(ByVal versoSecondaria As Boolean) As Integer
            ' True copies from the global side (c_lis1, m_arc1) to the local side; False copies
            ' the other way, and the folder is always the destination's.
            Dim lis As ListBox = If(versoSecondaria, c_lis1, c_lis2)
            Dim da As CtlArchivio(Of CtlProvaCpt) = If(versoSecondaria, m_arc1, m_arc2)
            Dim a As CtlArchivio(Of CtlProvaCpt) = If(versoSecondaria, m_arc2, m_arc1)
            Dim dir As String = If(versoSecondaria, m_dir2, m_dir1)
            ' With nothing selected, nothing is added or saved; Esegui turns the 0 into a prompt
            ' to choose tests.
            If lis.SelectedIndices.Count = 0 Then Return 0
            ' Selected elements are appended after the destination's existing ones in selection
            ' order; nothing checks for duplicates, so copying the same test twice adds it twice.
            For Each i As Integer In lis.SelectedIndices
                a.Elementi.Add(da.Elementi(i).Clone)
            Next
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            ' The whole destination archive is rewritten. If this throws, the appended items stay
            ' in the in-memory archive while its list is not rebuilt.
            a.Salva(EstFrmCtlProveCpt.NomeArchivio(dir))
            Aggiorna(If(versoSecondaria, c_lis2, c_lis1), a)
            ' The source list is not rebuilt, so its selection is unchanged and the count equals
            ' the number copied: selecting two tests returns 2.
            Return lis.SelectedIndices.Count
        End Function

        ''' <summary>
        ''' "Copia &gt;&gt;" sends the selected global tests to the local archive.
        ''' </summary>
        Private Sub c_cop12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_cop12.Click
            Esegui(True)
        End Sub

        ''' <summary>
        ''' "&lt;&lt; Copia" sends the selected local tests to the global archive.
        ''' </summary>
        Private Sub c_cop21_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_cop21.Click
            Esegui(False)
        End Sub

        ''' <summary>
        ''' Any exception from copying, creating the folder or saving is reported as an error, so a
        ''' failed copy never escapes the click handler.
        ''' </summary>
        Private Sub Esegui(ByVal versoSecondaria As Boolean)
            Try
                If CtlCopia(versoSecondaria) = 0 Then
                    MessageBox.Show("Scegliere le prove da copiare.", m_tit, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show("Impossibile copiare le prove: " & ex.Message, m_tit, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        Private Sub c_chi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_chi.Click
            Me.Close()
        End Sub

    End Class

End Namespace
