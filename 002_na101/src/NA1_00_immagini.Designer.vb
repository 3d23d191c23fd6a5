<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NA1_00_immagini
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NA1_00_immagini))
        Me.pb00 = New System.Windows.Forms.PictureBox()
        Me.pb01 = New System.Windows.Forms.PictureBox()
        Me.pb02 = New System.Windows.Forms.PictureBox()
        Me.pb03 = New System.Windows.Forms.PictureBox()
        Me.pb04 = New System.Windows.Forms.PictureBox()
        Me.pb05 = New System.Windows.Forms.PictureBox()
        Me.pb06 = New System.Windows.Forms.PictureBox()
        Me.pb07 = New System.Windows.Forms.PictureBox()
        Me.pb08 = New System.Windows.Forms.PictureBox()
        Me.pb09 = New System.Windows.Forms.PictureBox()
        Me.pb10 = New System.Windows.Forms.PictureBox()
        Me.pb11 = New System.Windows.Forms.PictureBox()
        Me.pb12 = New System.Windows.Forms.PictureBox()
        Me.pb13 = New System.Windows.Forms.PictureBox()
        Me.pb14 = New System.Windows.Forms.PictureBox()
        CType(Me.pb00, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb00
        '
        Me.pb00.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb00.Image = CType(resources.GetObject("pb00.Image"), System.Drawing.Image)
        Me.pb00.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb00.TabStop = False
        Me.pb00.Visible = False
        Me.pb00.Name = "pb00"
        '
        'pb01
        '
        Me.pb01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb01.Image = CType(resources.GetObject("pb01.Image"), System.Drawing.Image)
        Me.pb01.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb01.TabStop = False
        Me.pb01.Visible = False
        Me.pb01.Name = "pb01"
        '
        'pb02
        '
        Me.pb02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb02.Image = CType(resources.GetObject("pb02.Image"), System.Drawing.Image)
        Me.pb02.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb02.TabStop = False
        Me.pb02.Visible = False
        Me.pb02.Name = "pb02"
        '
        'pb03
        '
        Me.pb03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb03.Image = CType(resources.GetObject("pb03.Image"), System.Drawing.Image)
        Me.pb03.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb03.TabStop = False
        Me.pb03.Visible = False
        Me.pb03.Name = "pb03"
        '
        'pb04
        '
        Me.pb04.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb04.Image = CType(resources.GetObject("pb04.Image"), System.Drawing.Image)
        Me.pb04.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb04.TabStop = False
        Me.pb04.Visible = False
        Me.pb04.Name = "pb04"
        '
        'pb05
        '
        Me.pb05.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb05.Image = CType(resources.GetObject("pb05.Image"), System.Drawing.Image)
        Me.pb05.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb05.TabStop = False
        Me.pb05.Visible = False
        Me.pb05.Name = "pb05"
        '
        'pb06
        '
        Me.pb06.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb06.Image = CType(resources.GetObject("pb06.Image"), System.Drawing.Image)
        Me.pb06.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb06.TabStop = False
        Me.pb06.Visible = False
        Me.pb06.Name = "pb06"
        '
        'pb07
        '
        Me.pb07.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb07.Image = CType(resources.GetObject("pb07.Image"), System.Drawing.Image)
        Me.pb07.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb07.TabStop = False
        Me.pb07.Visible = False
        Me.pb07.Name = "pb07"
        '
        'pb08
        '
        Me.pb08.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb08.Image = CType(resources.GetObject("pb08.Image"), System.Drawing.Image)
        Me.pb08.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb08.TabStop = False
        Me.pb08.Visible = False
        Me.pb08.Name = "pb08"
        '
        'pb09
        '
        Me.pb09.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb09.Image = CType(resources.GetObject("pb09.Image"), System.Drawing.Image)
        Me.pb09.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb09.TabStop = False
        Me.pb09.Visible = False
        Me.pb09.Name = "pb09"
        '
        'pb10
        '
        Me.pb10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb10.Image = CType(resources.GetObject("pb10.Image"), System.Drawing.Image)
        Me.pb10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb10.TabStop = False
        Me.pb10.Visible = False
        Me.pb10.Name = "pb10"
        '
        'pb11
        '
        Me.pb11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb11.Image = CType(resources.GetObject("pb11.Image"), System.Drawing.Image)
        Me.pb11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb11.TabStop = False
        Me.pb11.Visible = False
        Me.pb11.Name = "pb11"
        '
        'pb12
        '
        Me.pb12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb12.Image = CType(resources.GetObject("pb12.Image"), System.Drawing.Image)
        Me.pb12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb12.TabStop = False
        Me.pb12.Visible = False
        Me.pb12.Name = "pb12"
        '
        'pb13
        '
        Me.pb13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb13.Image = CType(resources.GetObject("pb13.Image"), System.Drawing.Image)
        Me.pb13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb13.TabStop = False
        Me.pb13.Visible = False
        Me.pb13.Name = "pb13"
        '
        'pb14
        '
        Me.pb14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb14.Image = CType(resources.GetObject("pb14.Image"), System.Drawing.Image)
        Me.pb14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb14.TabStop = False
        Me.pb14.Visible = False
        Me.pb14.Name = "pb14"
        '
        'NA1_00_immagini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.pb00)
        Me.Controls.Add(Me.pb01)
        Me.Controls.Add(Me.pb02)
        Me.Controls.Add(Me.pb03)
        Me.Controls.Add(Me.pb04)
        Me.Controls.Add(Me.pb05)
        Me.Controls.Add(Me.pb06)
        Me.Controls.Add(Me.pb07)
        Me.Controls.Add(Me.pb08)
        Me.Controls.Add(Me.pb09)
        Me.Controls.Add(Me.pb10)
        Me.Controls.Add(Me.pb11)
        Me.Controls.Add(Me.pb12)
        Me.Controls.Add(Me.pb13)
        Me.Controls.Add(Me.pb14)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NA1_00_immagini"
        Me.ShowInTaskbar = False
        Me.Text = "IMMAGINI"
        CType(Me.pb00, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pb00 As System.Windows.Forms.PictureBox
    Friend WithEvents pb01 As System.Windows.Forms.PictureBox
    Friend WithEvents pb02 As System.Windows.Forms.PictureBox
    Friend WithEvents pb03 As System.Windows.Forms.PictureBox
    Friend WithEvents pb04 As System.Windows.Forms.PictureBox
    Friend WithEvents pb05 As System.Windows.Forms.PictureBox
    Friend WithEvents pb06 As System.Windows.Forms.PictureBox
    Friend WithEvents pb07 As System.Windows.Forms.PictureBox
    Friend WithEvents pb08 As System.Windows.Forms.PictureBox
    Friend WithEvents pb09 As System.Windows.Forms.PictureBox
    Friend WithEvents pb10 As System.Windows.Forms.PictureBox
    Friend WithEvents pb11 As System.Windows.Forms.PictureBox
    Friend WithEvents pb12 As System.Windows.Forms.PictureBox
    Friend WithEvents pb13 As System.Windows.Forms.PictureBox
    Friend WithEvents pb14 As System.Windows.Forms.PictureBox
End Class
