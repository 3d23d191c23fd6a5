Imports System.ComponentModel
Imports System.Drawing.Printing

''' <summary>
''' Anteprima e stampa del disegno di un <see cref="CtrMiniCad"/>: il disegno è adattato alla
''' pagina, entro i suoi margini.
''' </summary>
Public Class CtrMiniCadStampa
  Inherits UserControl

  Private ReadOnly c_barra As ToolStrip
  Private WithEvents c_stampa As ToolStripButton
  Private WithEvents c_pagina As ToolStripButton
  Private ReadOnly c_anteprima As PictureBox
  Private WithEvents m_doc As New PrintDocument
  Private m_cad As CtrMiniCad

  Public Sub New()
    c_barra = New ToolStrip()
    c_stampa = New ToolStripButton("Stampa...")
    c_pagina = New ToolStripButton("Pagina...")
    c_barra.Items.Add(c_stampa)
    c_barra.Items.Add(c_pagina)
    c_anteprima = New PictureBox()
    c_anteprima.Dock = DockStyle.Fill
    c_anteprima.SizeMode = PictureBoxSizeMode.Zoom
    c_anteprima.BackColor = SystemColors.AppWorkspace
    Controls.Add(c_anteprima)
    Controls.Add(c_barra)
    m_doc.DocumentName = "Disegno"
    m_doc.DefaultPageSettings.Landscape = True
  End Sub

  ''' <summary>
  ''' Collega il controllo al disegno da stampare e ne mostra l'anteprima.
  ''' </summary>
  Public Sub CadCollega(ByVal cad As CtrMiniCad)
    m_cad = cad
    Anteprima()
  End Sub

  ''' <summary>
  ''' Dimensioni della pagina e area stampabile [centesimi di pollice].
  ''' </summary>
  ''' <remarks>Senza stampanti installate vale un foglio A4 orizzontale con margini di un pollice.</remarks>
  Private Sub Pagina(ByRef pag As Rectangle, ByRef area As Rectangle)
    Try
      Dim ps As PageSettings = m_doc.DefaultPageSettings
      pag = ps.Bounds
      area = New Rectangle(ps.Margins.Left, ps.Margins.Top, pag.Width - ps.Margins.Left - ps.Margins.Right, pag.Height - ps.Margins.Top - ps.Margins.Bottom)
    Catch ex As InvalidPrinterException
      pag = New Rectangle(0, 0, 1169, 827)
      area = New Rectangle(100, 100, 969, 627)
    End Try
  End Sub

  ''' <summary>
  ''' Disegna nell'area r della superficie g il disegno adattato, con le proporzioni.
  ''' </summary>
  Private Sub DisegnaPagina(ByVal g As Graphics, ByVal r As RectangleF)
    If m_cad Is Nothing OrElse r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
    ' immagine a circa 150 punti per pollice dell'area stampabile
    Using bmp As Bitmap = m_cad.Disegno.Immagine(CInt(Math.Max(r.Width * 1.5, 1)), Color.White)
      Dim f As Single = Math.Min(r.Width / bmp.Width, r.Height / bmp.Height)
      Dim w As Single = bmp.Width * f, h As Single = bmp.Height * f
      g.DrawImage(bmp, r.X + (r.Width - w) / 2, r.Y + (r.Height - h) / 2, w, h)
    End Using
  End Sub

  Private Sub Anteprima()
    Dim pag, area As Rectangle
    Pagina(pag, area)
    Dim old As Image = c_anteprima.Image
    Dim bmp As New Bitmap(Math.Max(pag.Width, 1), Math.Max(pag.Height, 1))
    Using g As Graphics = Graphics.FromImage(bmp)
      g.Clear(Color.White)
      Using p As New Pen(Color.LightGray)
        p.DashStyle = Drawing2D.DashStyle.Dot
        g.DrawRectangle(p, area)
      End Using
      DisegnaPagina(g, area)
    End Using
    c_anteprima.Image = bmp
    If old IsNot Nothing Then old.Dispose()
  End Sub

  Private Sub m_doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles m_doc.PrintPage
    DisegnaPagina(e.Graphics, e.MarginBounds)
    e.HasMorePages = False
  End Sub

  Private Sub c_stampa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_stampa.Click
    Try
      Using dlg As New PrintDialog()
        dlg.Document = m_doc
        dlg.UseEXDialog = True
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
      End Using
      m_doc.Print()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Stampa", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub c_pagina_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_pagina.Click
    Try
      Using dlg As New PageSetupDialog()
        dlg.Document = m_doc
        If dlg.ShowDialog(Me) = DialogResult.OK Then Anteprima()
      End Using
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Pagina", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

End Class
