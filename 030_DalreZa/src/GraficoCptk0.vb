' A form that shows the drawing made by DisegnaCptk0 on the scrollable control foglio and lets the
' user copy, save or print that same drawing. Each output path hands DisegnaCptk0 a Graphics and a
' target rectangle. On screen the rectangle is offset by the scroll position, the clipboard copy
' draws into a white bitmap from the origin, and printing uses the page margins. The 300 by 1000
' virtual size set on load becomes the screen canvas, the clipboard bitmap size and the size
' passed for saving, so it must be set before any of these run.
Partial Public Class GraficoCptk0
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        Call MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub GraficoCptk0_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This narrower canvas sets the scroll range, and it is read again as the width and height
        ' for copying and saving.
        foglio.AutoScrollMinSize = New System.Drawing.Size(300, 1000)
    End Sub

    Private Sub foglio_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles foglio.Paint
        ' A negative scroll offset moves the drawing up; at a scroll of 300 pixels it starts at y
        ' = -300.
        Dim rect As New System.Drawing.Rectangle(foglio.AutoScrollPosition, foglio.AutoScrollMinSize)
        DisegnaCptk0(e.Graphics, rect)
    End Sub

    Private Sub foglio_Resize1(ByVal sender As Object, ByVal e As System.EventArgs) Handles foglio.Resize
        Me.Invalidate()
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        Call CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        ' The JPG filter comes first and FilterIndex 1 selects it, so the dialog opens with JPG
        ' chosen.
        Me.SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        Me.SaveFileDialog1.FilterIndex = 1
        Me.SaveFileDialog1.DefaultExt = "jpg"
        Me.SaveFileDialog1.FileName = "*.jpg"
        If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Runs only when the user confirms; cancelling writes nothing.
            SalvaDisegnoCptk0(Me.SaveFileDialog1.FileName, foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        End If

    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        Me.PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        Me.PrintDocument1.DocumentName = "IS GeoStrati - Graficok0"
        If Me.PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()
        ' The bitmap matches the 300 by 1000 canvas, so the copy holds the full drawing, not only
        ' the visible part.
        Dim bm As New Bitmap(foglio.AutoScrollMinSize.Width, foglio.AutoScrollMinSize.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(System.Drawing.Color.White)
        With g
            ' The origin is 0,0, so the copy ignores the current scroll position.
            Dim rect As New System.Drawing.Rectangle(0, 0, bm.Width, bm.Height)
            DisegnaCptk0(g, rect)
            g.Dispose()
            Dim objeto As New DataObject()
            objeto.SetData(bm.GetType, bm)
            ' Passing True keeps the bitmap on the clipboard after the application closes.
            Clipboard.SetDataObject(objeto, True)
        End With
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        ' The target is the area inside the page margins, so its size comes from the printer page,
        ' not from the virtual canvas.
        Dim rect As System.Drawing.Rectangle = e.MarginBounds
        Call DisegnaCptk0(e.Graphics, rect)
    End Sub
End Class
