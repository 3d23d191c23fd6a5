<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DPGen
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Butt_dpsh As System.Windows.Forms.RadioButton
    Friend WithEvents Butt_dph As System.Windows.Forms.RadioButton
    Friend WithEvents Butt_dpl As System.Windows.Forms.RadioButton
    Friend WithEvents Butt_meardi As System.Windows.Forms.RadioButton
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents Butt_3020 As System.Windows.Forms.RadioButton
    Friend WithEvents txt_enerdpsh As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_enermeardi As System.Windows.Forms.TextBox
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents tb_penetrometri As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Butt_utente As System.Windows.Forms.RadioButton
    Friend WithEvents DefinisciMaglioUt As System.Windows.Forms.Button
    Friend WithEvents InfoMedLegg As System.Windows.Forms.Button
    Friend WithEvents bt_maunale1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DPGen))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.InfoMedLegg = New System.Windows.Forms.Button
        Me.DefinisciMaglioUt = New System.Windows.Forms.Button
        Me.Butt_utente = New System.Windows.Forms.RadioButton
        Me.txt_enermeardi = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_enerdpsh = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Butt_3020 = New System.Windows.Forms.RadioButton
        Me.Butt_meardi = New System.Windows.Forms.RadioButton
        Me.Butt_dpsh = New System.Windows.Forms.RadioButton
        Me.Butt_dph = New System.Windows.Forms.RadioButton
        Me.Butt_dpl = New System.Windows.Forms.RadioButton
        Me.Annulla = New System.Windows.Forms.Button
        Me.Conferma = New System.Windows.Forms.Button
        Me.Err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tb_penetrometri = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.bt_maunale1 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.InfoMedLegg)
        Me.GroupBox1.Controls.Add(Me.DefinisciMaglioUt)
        Me.GroupBox1.Controls.Add(Me.Butt_utente)
        Me.GroupBox1.Controls.Add(Me.txt_enermeardi)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txt_enerdpsh)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Butt_3020)
        Me.GroupBox1.Controls.Add(Me.Butt_meardi)
        Me.GroupBox1.Controls.Add(Me.Butt_dpsh)
        Me.GroupBox1.Controls.Add(Me.Butt_dph)
        Me.GroupBox1.Controls.Add(Me.Butt_dpl)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(22, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(239, 314)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Penetrometro utilizzato:"
        '
        'InfoMedLegg
        '
        Me.InfoMedLegg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.InfoMedLegg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoMedLegg.Image = CType(resources.GetObject("InfoMedLegg.Image"), System.Drawing.Image)
        Me.InfoMedLegg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InfoMedLegg.Location = New System.Drawing.Point(140, 239)
        Me.InfoMedLegg.Name = "InfoMedLegg"
        Me.InfoMedLegg.Size = New System.Drawing.Size(77, 24)
        Me.InfoMedLegg.TabIndex = 42
        Me.InfoMedLegg.Text = "    INFO"
        Me.InfoMedLegg.UseVisualStyleBackColor = False
        '
        'DefinisciMaglioUt
        '
        Me.DefinisciMaglioUt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DefinisciMaglioUt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DefinisciMaglioUt.Image = CType(resources.GetObject("DefinisciMaglioUt.Image"), System.Drawing.Image)
        Me.DefinisciMaglioUt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DefinisciMaglioUt.Location = New System.Drawing.Point(140, 274)
        Me.DefinisciMaglioUt.Name = "DefinisciMaglioUt"
        Me.DefinisciMaglioUt.Size = New System.Drawing.Size(77, 24)
        Me.DefinisciMaglioUt.TabIndex = 41
        Me.DefinisciMaglioUt.Text = "    Definisci"
        Me.DefinisciMaglioUt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DefinisciMaglioUt.UseVisualStyleBackColor = False
        '
        'Butt_utente
        '
        Me.Butt_utente.AutoSize = True
        Me.Butt_utente.Location = New System.Drawing.Point(16, 278)
        Me.Butt_utente.Name = "Butt_utente"
        Me.Butt_utente.Size = New System.Drawing.Size(67, 20)
        Me.Butt_utente.TabIndex = 39
        Me.Butt_utente.Text = "Utente"
        '
        'txt_enermeardi
        '
        Me.txt_enermeardi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_enermeardi.Location = New System.Drawing.Point(163, 178)
        Me.txt_enermeardi.Name = "txt_enermeardi"
        Me.txt_enermeardi.Size = New System.Drawing.Size(54, 22)
        Me.txt_enermeardi.TabIndex = 38
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(28, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Rapp. energia aste"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_enerdpsh
        '
        Me.txt_enerdpsh.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_enerdpsh.Location = New System.Drawing.Point(163, 121)
        Me.txt_enerdpsh.Name = "txt_enerdpsh"
        Me.txt_enerdpsh.Size = New System.Drawing.Size(54, 22)
        Me.txt_enerdpsh.TabIndex = 36
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(31, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 16)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Rapp. energia aste"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Butt_3020
        '
        Me.Butt_3020.AutoSize = True
        Me.Butt_3020.Location = New System.Drawing.Point(16, 218)
        Me.Butt_3020.Name = "Butt_3020"
        Me.Butt_3020.Size = New System.Drawing.Size(208, 20)
        Me.Butt_3020.TabIndex = 4
        Me.Butt_3020.Text = "Medio leggero 30-20 o DL030"
        '
        'Butt_meardi
        '
        Me.Butt_meardi.AutoSize = True
        Me.Butt_meardi.Location = New System.Drawing.Point(16, 161)
        Me.Butt_meardi.Name = "Butt_meardi"
        Me.Butt_meardi.Size = New System.Drawing.Size(97, 20)
        Me.Butt_meardi.TabIndex = 3
        Me.Butt_meardi.Text = "AGI-Meardi"
        '
        'Butt_dpsh
        '
        Me.Butt_dpsh.AutoSize = True
        Me.Butt_dpsh.Location = New System.Drawing.Point(16, 104)
        Me.Butt_dpsh.Name = "Butt_dpsh"
        Me.Butt_dpsh.Size = New System.Drawing.Size(62, 20)
        Me.Butt_dpsh.TabIndex = 2
        Me.Butt_dpsh.Text = "DPSH"
        '
        'Butt_dph
        '
        Me.Butt_dph.AutoSize = True
        Me.Butt_dph.Location = New System.Drawing.Point(16, 67)
        Me.Butt_dph.Name = "Butt_dph"
        Me.Butt_dph.Size = New System.Drawing.Size(53, 20)
        Me.Butt_dph.TabIndex = 1
        Me.Butt_dph.Text = "DPH"
        '
        'Butt_dpl
        '
        Me.Butt_dpl.AutoSize = True
        Me.Butt_dpl.Checked = True
        Me.Butt_dpl.Location = New System.Drawing.Point(16, 30)
        Me.Butt_dpl.Name = "Butt_dpl"
        Me.Butt_dpl.Size = New System.Drawing.Size(52, 20)
        Me.Butt_dpl.TabIndex = 0
        Me.Butt_dpl.TabStop = True
        Me.Butt_dpl.Text = "DPL"
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Annulla.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(416, 304)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(90, 26)
        Me.Annulla.TabIndex = 41
        Me.Annulla.Text = "    Annulla"
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'Conferma
        '
        Me.Conferma.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Conferma.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conferma.Image = CType(resources.GetObject("Conferma.Image"), System.Drawing.Image)
        Me.Conferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Conferma.Location = New System.Drawing.Point(315, 304)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(90, 26)
        Me.Conferma.TabIndex = 40
        Me.Conferma.Text = "    Conferma"
        Me.Conferma.UseVisualStyleBackColor = False
        '
        'Err
        '
        Me.Err.ContainerControl = Me
        '
        'tb_penetrometri
        '
        Me.tb_penetrometri.BackColor = System.Drawing.Color.White
        Me.tb_penetrometri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_penetrometri.Location = New System.Drawing.Point(279, 47)
        Me.tb_penetrometri.Multiline = True
        Me.tb_penetrometri.Name = "tb_penetrometri"
        Me.tb_penetrometri.ReadOnly = True
        Me.tb_penetrometri.Size = New System.Drawing.Size(227, 235)
        Me.tb_penetrometri.TabIndex = 42
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(302, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 16)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Caratteristiche penetrometri"
        '
        'bt_maunale1
        '
        Me.bt_maunale1.BackgroundImage = CType(resources.GetObject("bt_maunale1.BackgroundImage"), System.Drawing.Image)
        Me.bt_maunale1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.bt_maunale1.Location = New System.Drawing.Point(279, 305)
        Me.bt_maunale1.Name = "bt_maunale1"
        Me.bt_maunale1.Size = New System.Drawing.Size(25, 25)
        Me.bt_maunale1.TabIndex = 144
        Me.ToolTip1.SetToolTip(Me.bt_maunale1, "Approfondisci il funzionamento" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sul manuale.")
        Me.bt_maunale1.UseVisualStyleBackColor = True
        '
        'DPGen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(529, 351)
        Me.Controls.Add(Me.bt_maunale1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tb_penetrometri)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Conferma)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DPGen"
        Me.ShowInTaskbar = False
        Me.Text = "Prova D.P."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
