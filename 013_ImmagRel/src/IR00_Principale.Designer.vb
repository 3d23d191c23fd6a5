<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IR00_Principale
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IR00_Principale))
        Me.pb_immagine = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.betatest_c = New System.Windows.Forms.Label()
        Me.bt_sposta_giu = New System.Windows.Forms.Button()
        Me.bt_sposta_su = New System.Windows.Forms.Button()
        Me.bt_elimina_immagine = New System.Windows.Forms.Button()
        Me.lb_campi = New System.Windows.Forms.ListBox()
        Me.lbl_descrizione = New System.Windows.Forms.Label()
        Me.lb_nomifileimmagini = New System.Windows.Forms.ListBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pb_immagine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pb_immagine
        '
        Me.pb_immagine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb_immagine.BackColor = System.Drawing.Color.White
        Me.pb_immagine.Image = CType(resources.GetObject("pb_immagine.Image"), System.Drawing.Image)
        Me.pb_immagine.Location = New System.Drawing.Point(2, 2)
        Me.pb_immagine.Name = "pb_immagine"
        Me.pb_immagine.Size = New System.Drawing.Size(564, 520)
        Me.pb_immagine.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pb_immagine.TabIndex = 0
        Me.pb_immagine.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.betatest_c)
        Me.Panel1.Controls.Add(Me.bt_sposta_giu)
        Me.Panel1.Controls.Add(Me.bt_sposta_su)
        Me.Panel1.Controls.Add(Me.bt_elimina_immagine)
        Me.Panel1.Controls.Add(Me.lb_campi)
        Me.Panel1.Controls.Add(Me.lbl_descrizione)
        Me.Panel1.Controls.Add(Me.lb_nomifileimmagini)
        Me.Panel1.Location = New System.Drawing.Point(569, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(245, 520)
        Me.Panel1.TabIndex = 1
        '
        'betatest_c
        '
        Me.betatest_c.AutoSize = True
        Me.betatest_c.BackColor = System.Drawing.Color.Black
        Me.betatest_c.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.betatest_c.ForeColor = System.Drawing.Color.Red
        Me.betatest_c.Location = New System.Drawing.Point(158, 7)
        Me.betatest_c.Name = "betatest_c"
        Me.betatest_c.Size = New System.Drawing.Size(83, 16)
        Me.betatest_c.TabIndex = 7
        Me.betatest_c.Text = "BETA TEST"
        '
        'bt_sposta_giu
        '
        Me.bt_sposta_giu.Location = New System.Drawing.Point(167, 312)
        Me.bt_sposta_giu.Name = "bt_sposta_giu"
        Me.bt_sposta_giu.Size = New System.Drawing.Size(74, 35)
        Me.bt_sposta_giu.TabIndex = 5
        Me.bt_sposta_giu.Text = "sposta giu'"
        Me.bt_sposta_giu.UseVisualStyleBackColor = True
        '
        'bt_sposta_su
        '
        Me.bt_sposta_su.Location = New System.Drawing.Point(87, 312)
        Me.bt_sposta_su.Name = "bt_sposta_su"
        Me.bt_sposta_su.Size = New System.Drawing.Size(74, 35)
        Me.bt_sposta_su.TabIndex = 4
        Me.bt_sposta_su.Text = "sposta su"
        Me.bt_sposta_su.UseVisualStyleBackColor = True
        '
        'bt_elimina_immagine
        '
        Me.bt_elimina_immagine.Location = New System.Drawing.Point(3, 312)
        Me.bt_elimina_immagine.Name = "bt_elimina_immagine"
        Me.bt_elimina_immagine.Size = New System.Drawing.Size(74, 35)
        Me.bt_elimina_immagine.TabIndex = 3
        Me.bt_elimina_immagine.Text = "Elimina"
        Me.bt_elimina_immagine.UseVisualStyleBackColor = True
        '
        'lb_campi
        '
        Me.lb_campi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_campi.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_campi.FormattingEnabled = True
        Me.lb_campi.ItemHeight = 14
        Me.lb_campi.Location = New System.Drawing.Point(3, 366)
        Me.lb_campi.Name = "lb_campi"
        Me.lb_campi.Size = New System.Drawing.Size(238, 102)
        Me.lb_campi.TabIndex = 2
        '
        'lbl_descrizione
        '
        Me.lbl_descrizione.AutoSize = True
        Me.lbl_descrizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_descrizione.Location = New System.Drawing.Point(3, 7)
        Me.lbl_descrizione.Name = "lbl_descrizione"
        Me.lbl_descrizione.Size = New System.Drawing.Size(57, 20)
        Me.lbl_descrizione.TabIndex = 1
        Me.lbl_descrizione.Text = "Label1"
        '
        'lb_nomifileimmagini
        '
        Me.lb_nomifileimmagini.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lb_nomifileimmagini.FormattingEnabled = True
        Me.lb_nomifileimmagini.Location = New System.Drawing.Point(3, 42)
        Me.lb_nomifileimmagini.Name = "lb_nomifileimmagini"
        Me.lb_nomifileimmagini.Size = New System.Drawing.Size(239, 264)
        Me.lb_nomifileimmagini.TabIndex = 0
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'IR00_Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 524)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pb_immagine)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IR00_Principale"
        Me.Text = "Form1"
        CType(Me.pb_immagine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pb_immagine As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents betatest_c As System.Windows.Forms.Label
    Friend WithEvents lb_nomifileimmagini As System.Windows.Forms.ListBox
    Friend WithEvents lbl_descrizione As System.Windows.Forms.Label
    Friend WithEvents lb_campi As System.Windows.Forms.ListBox
    Friend WithEvents bt_elimina_immagine As System.Windows.Forms.Button
    Friend WithEvents bt_sposta_giu As System.Windows.Forms.Button
    Friend WithEvents bt_sposta_su As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
