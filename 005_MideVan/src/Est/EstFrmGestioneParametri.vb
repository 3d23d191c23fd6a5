''' <summary>
''' Dialogo delle opzioni di un programma: a sinistra l'albero dei rami e delle cartelle di un
''' insieme di parametri, a destra i parametri della cartella scelta, modificabili entro i loro
''' limiti. I valori cambiano direttamente nell'insieme dato; chi apre il dialogo gli passa una
''' copia e la conserva soltanto con OK.
''' </summary>
Friend Class EstFrmGestioneParametri
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter set being edited. Handlers write into it directly, so the caller must pass a
    ''' copy that it keeps only when the dialog returns OK.
    ''' </summary>
    Private m_prm As PrmParametri
    ''' <summary>
    ''' True while CaricaGriglia rebuilds the rows, so the validation and value-changed handlers
    ''' skip the values the rebuild itself puts into cells.
    ''' </summary>
    Private m_eventoff As Boolean

    Friend Sub New(ByVal prm As PrmParametri)
        InitializeComponent()
        m_prm = prm
        CaricaAlbero()
    End Sub

#Region "Albero e griglia"
    Private Sub CaricaAlbero()
        c_albero.BeginUpdate()
        c_albero.Nodes.Clear()
        For Each r As PrmParRamo In m_prm.Rami
            c_albero.Nodes.Add(NodoRamo(r))
        Next
        c_albero.ExpandAll()
        c_albero.EndUpdate()
        ' Setting SelectedNode raises AfterSelect, which fills the grid with that folder. When no
        ' node in the tree holds a folder, nothing is selected and the next line empties the grid
        ' instead.
        If c_albero.Nodes.Count > 0 Then c_albero.SelectedNode = PrimaCartella(c_albero.Nodes)
        If c_albero.SelectedNode Is Nothing Then CaricaGriglia(Nothing)
    End Sub

    ''' <summary>
    ''' Builds a branch recursively: sub-branches first, then its folders as leaves. Only folder
    ''' nodes get a Tag, which is how PrimaCartella and AfterSelect tell folders from branches.
    ''' </summary>
    Private Function NodoRamo(ByVal r As PrmParRamo) As TreeNode
        Dim n As New TreeNode(r.Nome)
        For Each s As PrmParRamo In r.Rami
            n.Nodes.Add(NodoRamo(s))
        Next
        For Each c As PrmParCartella In r.Cartelle
            Dim nc As New TreeNode(c.Nome)
            nc.Tag = c
            n.Nodes.Add(nc)
        Next
        Return n
    End Function

    ''' <summary>
    ''' Depth-first search for the first node with a folder in Tag, or Nothing. Example: branch A
    ''' holds sub-branch B with folder F; A has no Tag, so the recursion into B returns F.
    ''' </summary>
    Private Function PrimaCartella(ByVal nodi As TreeNodeCollection) As TreeNode
        For Each n As TreeNode In nodi
            If n.Tag IsNot Nothing Then Return n
            Dim t As TreeNode = PrimaCartella(n.Nodes)
            If t IsNot Nothing Then Return t
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Each row keeps its PrmPar in Tag, so the handlers reach the parameter from the row index
    ''' alone. The description column is read-only, and colour cells are read-only because they
    ''' change only by double click.
    ''' </summary>
    Private Sub CaricaGriglia(ByVal c As PrmParCartella)
        m_eventoff = True
        c_griglia.Rows.Clear()
        If c IsNot Nothing Then
            For Each p As PrmPar In c.Parametri
                Dim r As New DataGridViewRow
                r.Cells.Add(New DataGridViewTextBoxCell With {.Value = p.Descrizione})
                r.Cells.Add(CellaValore(p))
                r.Tag = p
                c_griglia.Rows.Add(r)
                r.Cells(0).ReadOnly = True
                If p.Tipo = PrmTipo.Color Then r.Cells(1).ReadOnly = True
            Next
        End If
        m_eventoff = False
    End Sub

    ''' <summary>
    ''' For IndiceStringa, Valore is an index into Scelte, shown as text: with value 1 and choices
    ''' {"a","b"} the cell shows "b". Colours show only as the cell background.
    ''' </summary>
    Private Function CellaValore(ByVal p As PrmPar) As DataGridViewCell
        Select Case p.Tipo
            Case PrmTipo.Boolean
                Return New DataGridViewCheckBoxCell With {.Value = p.Valore}
            Case PrmTipo.IndiceStringa
                Dim cb As New DataGridViewComboBoxCell
                cb.Items.AddRange(p.Scelte)
                cb.Value = p.Scelte(CInt(p.Valore))
                Return cb
            Case PrmTipo.Color
                Dim cc As New DataGridViewTextBoxCell
                cc.Style.BackColor = CType(p.Valore, Color)
                cc.Style.SelectionBackColor = CType(p.Valore, Color)
                Return cc
            Case Else
                Return New DataGridViewTextBoxCell With {.Value = CStr(p.Valore)}
        End Select
    End Function
#End Region

#Region "Modifica dei valori"
    Private Sub c_albero_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles c_albero.AfterSelect
        ' Branch nodes have no Tag, so TryCast gives Nothing and the grid is cleared.
        CaricaGriglia(TryCast(e.Node.Tag, PrmParCartella))
    End Sub

    ' Il valore scritto va al parametro; uno non valido resta nella cella con il suo errore.
    Private Sub c_griglia_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles c_griglia.CellValidating
        If m_eventoff OrElse e.ColumnIndex <> 1 Then Return
        Dim p As PrmPar = CType(c_griglia.Rows(e.RowIndex).Tag, PrmPar)
        ' Check boxes are handled in CellValueChanged and colours in CellDoubleClick, so only
        ' typed or chosen text is parsed here.
        If p.Tipo = PrmTipo.Boolean OrElse p.Tipo = PrmTipo.Color Then Return
        Try
            If p.Tipo = PrmTipo.IndiceStringa Then
                p.Valore = Array.IndexOf(p.Scelte, CStr(e.FormattedValue))
            ElseIf p.Tipo = PrmTipo.String Then
                p.Valore = CStr(e.FormattedValue)
            ElseIf p.Tipo = PrmTipo.Integer Then
                ' A parse failure goes to Catch. The row shows the message and e.Cancel keeps the
                ' user in the cell until the text is accepted.
                p.Valore = Integer.Parse(CStr(e.FormattedValue))
            Else
                p.Valore = Double.Parse(CStr(e.FormattedValue))
            End If
            c_griglia.Rows(e.RowIndex).ErrorText = String.Empty
        Catch ex As Exception
            c_griglia.Rows(e.RowIndex).ErrorText = ex.Message
            e.Cancel = True
        End Try
    End Sub

    ' Una casella spuntata vale subito.
    Private Sub c_griglia_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles c_griglia.CurrentCellDirtyStateChanged
        ' A check box would otherwise commit only when the cell loses focus. Committing here
        ' raises CellValueChanged at once, which stores the new state.
        If TypeOf c_griglia.CurrentCell Is DataGridViewCheckBoxCell Then c_griglia.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub c_griglia_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles c_griglia.CellValueChanged
        If m_eventoff OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> 1 Then Return
        Dim p As PrmPar = CType(c_griglia.Rows(e.RowIndex).Tag, PrmPar)
        If p.Tipo = PrmTipo.Boolean Then p.Valore = CBool(c_griglia.Rows(e.RowIndex).Cells(1).Value)
    End Sub

    ' Il colore si sceglie con il doppio clic.
    Private Sub c_griglia_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles c_griglia.CellDoubleClick
        If e.RowIndex < 0 OrElse e.ColumnIndex <> 1 Then Return
        Dim p As PrmPar = CType(c_griglia.Rows(e.RowIndex).Tag, PrmPar)
        If p.Tipo <> PrmTipo.Color Then Return
        Using dlg As New ColorDialog
            dlg.Color = CType(p.Valore, Color)
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            p.Valore = dlg.Color
            c_griglia.Rows(e.RowIndex).Cells(1).Style.BackColor = dlg.Color
            c_griglia.Rows(e.RowIndex).Cells(1).Style.SelectionBackColor = dlg.Color
        End Using
    End Sub

    Private Sub c_predefiniti_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_predefiniti.Click
        ' Only the selected folder's grid is reloaded. Any other folder is rebuilt from the
        ' parameters when the user selects it.
        m_prm.Reimposta()
        CaricaGriglia(TryCast(If(c_albero.SelectedNode Is Nothing, Nothing, c_albero.SelectedNode.Tag), PrmParCartella))
    End Sub
#End Region

#Region "Componenti"
    Private WithEvents c_albero As TreeView
    Private WithEvents c_griglia As DataGridView
    Private WithEvents c_predefiniti As Button
    ''' <summary>
    ''' OK and Annulla close the form through their DialogResult alone, with no handler. The caller
    ''' reads that result to decide whether to keep the copy.
    ''' </summary>
    Private c_ok As Button
    Private c_annulla As Button
    Private c_pulsanti As FlowLayoutPanel
    Private c_divisore As SplitContainer

    Private Sub InitializeComponent()
        c_divisore = New SplitContainer
        c_albero = New TreeView
        c_griglia = New DataGridView
        c_pulsanti = New FlowLayoutPanel
        c_ok = New Button
        c_annulla = New Button
        c_predefiniti = New Button
        c_divisore.SuspendLayout()
        Me.SuspendLayout()

        c_albero.Dock = DockStyle.Fill
        c_albero.HideSelection = False

        c_griglia.Dock = DockStyle.Fill
        c_griglia.AllowUserToAddRows = False
        c_griglia.AllowUserToDeleteRows = False
        c_griglia.RowHeadersVisible = False
        c_griglia.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        c_griglia.Columns.Add("c_descrizione", "Parametro")
        c_griglia.Columns.Add("c_valore", "Valore")
        c_griglia.Columns(0).FillWeight = 70
        c_griglia.Columns(1).FillWeight = 30

        c_divisore.Dock = DockStyle.Fill
        c_divisore.Size = New Size(700, 420)
        c_divisore.FixedPanel = FixedPanel.Panel1
        c_divisore.SplitterDistance = 220
        c_divisore.Panel1.Controls.Add(c_albero)
        c_divisore.Panel2.Controls.Add(c_griglia)

        c_ok.Text = "OK"
        c_ok.DialogResult = DialogResult.OK
        c_annulla.Text = "Annulla"
        c_annulla.DialogResult = DialogResult.Cancel
        c_predefiniti.Text = "Predefiniti"
        c_pulsanti.Dock = DockStyle.Bottom
        c_pulsanti.FlowDirection = FlowDirection.RightToLeft
        c_pulsanti.AutoSize = True
        c_pulsanti.Controls.AddRange(New Control() {c_annulla, c_ok, c_predefiniti})

        Me.AcceptButton = c_ok
        Me.CancelButton = c_annulla
        Me.ClientSize = New Size(700, 450)
        Me.Controls.Add(c_divisore)
        Me.Controls.Add(c_pulsanti)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        c_divisore.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region

End Class
