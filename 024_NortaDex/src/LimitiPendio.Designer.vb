<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LimitiPendio
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LimitiPendio))
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.num_maxy = New MideVan.CtrNumero
		Me.num_miny = New MideVan.CtrNumero
		Me.num_maxx = New MideVan.CtrNumero
		Me.num_minx = New MideVan.CtrNumero
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.num_yorigine = New MideVan.CtrNumero
		Me.num_xorigine = New MideVan.CtrNumero
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Annulla = New System.Windows.Forms.Button
		Me.Conferma = New System.Windows.Forms.Button
		Me.err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.num_direzy = New MideVan.CtrNumero
		Me.num_direzx = New MideVan.CtrNumero
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.GroupBox1.SuspendLayout()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.SuspendLayout()
		CType(Me.err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.PictureBox1)
		Me.GroupBox1.Controls.Add(Me.num_maxy)
		Me.GroupBox1.Controls.Add(Me.num_miny)
		Me.GroupBox1.Controls.Add(Me.num_maxx)
		Me.GroupBox1.Controls.Add(Me.num_minx)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(25, 21)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(220, 176)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Limiti"
		Me.ToolTip1.SetToolTip(Me.GroupBox1, "Permette di fissare i limiti dell'area di disegno")
		'
		'PictureBox1
		'
		Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
		Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PictureBox1.Location = New System.Drawing.Point(23, 81)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(23, 23)
		Me.PictureBox1.TabIndex = 59
		Me.PictureBox1.TabStop = False
		'
		'num_maxy
		'
		Me.num_maxy.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_maxy.Location = New System.Drawing.Point(122, 143)
		Me.num_maxy.Name = "num_maxy"
		Me.num_maxy.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_maxy.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_maxy.Size = New System.Drawing.Size(74, 21)
		Me.num_maxy.TabIndex = 58
		'
		'num_miny
		'
		Me.num_miny.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_miny.Location = New System.Drawing.Point(122, 113)
		Me.num_miny.Name = "num_miny"
		Me.num_miny.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_miny.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_miny.Size = New System.Drawing.Size(74, 21)
		Me.num_miny.TabIndex = 57
		'
		'num_maxx
		'
		Me.num_maxx.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_maxx.Location = New System.Drawing.Point(122, 55)
		Me.num_maxx.Name = "num_maxx"
		Me.num_maxx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_maxx.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_maxx.Size = New System.Drawing.Size(74, 21)
		Me.num_maxx.TabIndex = 56
		'
		'num_minx
		'
		Me.num_minx.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_minx.Location = New System.Drawing.Point(122, 25)
		Me.num_minx.Name = "num_minx"
		Me.num_minx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_minx.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_minx.Size = New System.Drawing.Size(74, 21)
		Me.num_minx.TabIndex = 55
		'
		'Label3
		'
		Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(20, 143)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(100, 20)
		Me.Label3.TabIndex = 31
		Me.Label3.Text = "Max coordinata y"
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(20, 113)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(100, 20)
		Me.Label4.TabIndex = 30
		Me.Label4.Text = "Min coordinata y"
		'
		'Label2
		'
		Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(20, 55)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(100, 20)
		Me.Label2.TabIndex = 29
		Me.Label2.Text = "Max coordinata x"
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(20, 25)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(100, 20)
		Me.Label1.TabIndex = 28
		Me.Label1.Text = "Min coordinata x"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.num_yorigine)
		Me.GroupBox2.Controls.Add(Me.num_xorigine)
		Me.GroupBox2.Controls.Add(Me.Label7)
		Me.GroupBox2.Controls.Add(Me.Label8)
		Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(265, 21)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(220, 88)
		Me.GroupBox2.TabIndex = 1
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Origine"
		Me.ToolTip1.SetToolTip(Me.GroupBox2, "Si definiscono le coordinate dell'origine")
		'
		'num_yorigine
		'
		Me.num_yorigine.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_yorigine.Location = New System.Drawing.Point(122, 55)
		Me.num_yorigine.Name = "num_yorigine"
		Me.num_yorigine.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_yorigine.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_yorigine.Size = New System.Drawing.Size(74, 21)
		Me.num_yorigine.TabIndex = 57
		'
		'num_xorigine
		'
		Me.num_xorigine.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_xorigine.Location = New System.Drawing.Point(122, 25)
		Me.num_xorigine.Name = "num_xorigine"
		Me.num_xorigine.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_xorigine.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_xorigine.Size = New System.Drawing.Size(74, 21)
		Me.num_xorigine.TabIndex = 56
		'
		'Label7
		'
		Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Location = New System.Drawing.Point(20, 55)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(100, 20)
		Me.Label7.TabIndex = 29
		Me.Label7.Text = "Coordinata y"
		'
		'Label8
		'
		Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(20, 25)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(100, 20)
		Me.Label8.TabIndex = 28
		Me.Label8.Text = "Coordinata x"
		'
		'Annulla
		'
		Me.Annulla.BackColor = System.Drawing.SystemColors.Control
		Me.Annulla.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
		Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Annulla.Location = New System.Drawing.Point(289, 211)
		Me.Annulla.Name = "Annulla"
		Me.Annulla.Size = New System.Drawing.Size(100, 26)
		Me.Annulla.TabIndex = 41
		Me.Annulla.Text = "    Annulla"
		Me.Annulla.UseVisualStyleBackColor = False
		'
		'Conferma
		'
		Me.Conferma.BackColor = System.Drawing.SystemColors.Control
		Me.Conferma.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
		Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Conferma.Location = New System.Drawing.Point(121, 211)
		Me.Conferma.Name = "Conferma"
		Me.Conferma.Size = New System.Drawing.Size(100, 26)
		Me.Conferma.TabIndex = 40
		Me.Conferma.Text = "    Conferma"
		Me.Conferma.UseVisualStyleBackColor = False
		'
		'err_prov
		'
		Me.err_prov.ContainerControl = Me
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.num_direzy)
		Me.GroupBox3.Controls.Add(Me.num_direzx)
		Me.GroupBox3.Controls.Add(Me.Label5)
		Me.GroupBox3.Controls.Add(Me.Label6)
		Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox3.Location = New System.Drawing.Point(265, 109)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(220, 88)
		Me.GroupBox3.TabIndex = 42
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Maglia MiniCad"
		Me.ToolTip1.SetToolTip(Me.GroupBox3, "Si sceglie il passo della griglia sul MiniCad")
		'
		'num_direzy
		'
		Me.num_direzy.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_direzy.Location = New System.Drawing.Point(122, 54)
		Me.num_direzy.Name = "num_direzy"
		Me.num_direzy.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_direzy.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_direzy.Size = New System.Drawing.Size(74, 21)
		Me.num_direzy.TabIndex = 57
		'
		'num_direzx
		'
		Me.num_direzx.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.num_direzx.Location = New System.Drawing.Point(122, 24)
		Me.num_direzx.Name = "num_direzx"
		Me.num_direzx.NumGrandezza = New MideVan.UMisGrandezza("", MideVan.UMis.Dimensione.Lunghezza, MideVan.UMis.TipoDimensione.Normale, 1.0R)
		Me.num_direzx.NumSegnala = MideVan.CtrNumero.NumTipoSegnalazione.ErroreConNumero
		Me.num_direzx.Size = New System.Drawing.Size(74, 21)
		Me.num_direzx.TabIndex = 56
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(20, 55)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(100, 20)
		Me.Label5.TabIndex = 29
		Me.Label5.Text = "Direzione y"
		'
		'Label6
		'
		Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(20, 25)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(100, 20)
		Me.Label6.TabIndex = 28
		Me.Label6.Text = "Direzione x"
		'
		'LimitiPendio
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.ClientSize = New System.Drawing.Size(511, 259)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Annulla)
		Me.Controls.Add(Me.Conferma)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "LimitiPendio"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Limiti del pendio"
		Me.GroupBox1.ResumeLayout(False)
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		CType(Me.err_prov, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox3.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer 'REQUIRED BY THE VB.NET WINDOWS FORM DESIGNER
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Annulla As System.Windows.Forms.Button
	Friend WithEvents Conferma As System.Windows.Forms.Button
	Friend WithEvents err_prov As System.Windows.Forms.ErrorProvider
	Friend WithEvents num_minx As MideVan.CtrNumero
	Friend WithEvents num_maxx As MideVan.CtrNumero
	Friend WithEvents num_miny As MideVan.CtrNumero
	Friend WithEvents num_maxy As MideVan.CtrNumero
	Friend WithEvents num_xorigine As MideVan.CtrNumero
	Friend WithEvents num_yorigine As MideVan.CtrNumero
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents num_direzy As MideVan.CtrNumero
	Friend WithEvents num_direzx As MideVan.CtrNumero
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
#End Region
End Class
