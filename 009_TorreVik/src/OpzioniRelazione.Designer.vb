Namespace TorreVik
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpzioniRelazione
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpzioniRelazione))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.c_is0 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.c_s0 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.c_d1 = New System.Windows.Forms.NumericUpDown
        Me.c_d0 = New System.Windows.Forms.NumericUpDown
        Me.c_i2 = New System.Windows.Forms.NumericUpDown
        Me.c_i1 = New System.Windows.Forms.NumericUpDown
        Me.c_i0 = New System.Windows.Forms.NumericUpDown
        Me.c_i3 = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.c_bt_canc = New System.Windows.Forms.Button
        Me.c_bt_ok = New System.Windows.Forms.Button
        Me.c_bt_re = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.c_d1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_d0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_i2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_i1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_i0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.c_i3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.c_is0)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.c_s0)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.c_d1)
        Me.GroupBox1.Controls.Add(Me.c_d0)
        Me.GroupBox1.Controls.Add(Me.c_i2)
        Me.GroupBox1.Controls.Add(Me.c_i1)
        Me.GroupBox1.Controls.Add(Me.c_i0)
        Me.GroupBox1.Controls.Add(Me.c_i3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(303, 243)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Generale"
        '
        'c_is0
        '
        Me.c_is0.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.c_is0.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.c_is0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_is0.FormattingEnabled = True
        Me.c_is0.Location = New System.Drawing.Point(95, 205)
        Me.c_is0.Name = "c_is0"
        Me.c_is0.Size = New System.Drawing.Size(202, 21)
        Me.c_is0.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Lingua"
        '
        'c_s0
        '
        Me.c_s0.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.c_s0.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.c_s0.FormattingEnabled = True
        Me.c_s0.Location = New System.Drawing.Point(95, 178)
        Me.c_s0.Name = "c_s0"
        Me.c_s0.Size = New System.Drawing.Size(202, 21)
        Me.c_s0.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 181)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Tipo carattere"
        '
        'c_d1
        '
        Me.c_d1.DecimalPlaces = 1
        Me.c_d1.Location = New System.Drawing.Point(234, 71)
        Me.c_d1.Maximum = New Decimal(New Integer() {240, 0, 0, 65536})
        Me.c_d1.Minimum = New Decimal(New Integer() {50, 0, 0, 65536})
        Me.c_d1.Name = "c_d1"
        Me.c_d1.Size = New System.Drawing.Size(63, 20)
        Me.c_d1.TabIndex = 17
        Me.c_d1.Value = New Decimal(New Integer() {100, 0, 0, 65536})
        '
        'c_d0
        '
        Me.c_d0.DecimalPlaces = 1
        Me.c_d0.Location = New System.Drawing.Point(234, 45)
        Me.c_d0.Maximum = New Decimal(New Integer() {165, 0, 0, 65536})
        Me.c_d0.Minimum = New Decimal(New Integer() {50, 0, 0, 65536})
        Me.c_d0.Name = "c_d0"
        Me.c_d0.Size = New System.Drawing.Size(63, 20)
        Me.c_d0.TabIndex = 16
        Me.c_d0.Value = New Decimal(New Integer() {165, 0, 0, 65536})
        '
        'c_i2
        '
        Me.c_i2.Location = New System.Drawing.Point(234, 150)
        Me.c_i2.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.c_i2.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.c_i2.Name = "c_i2"
        Me.c_i2.Size = New System.Drawing.Size(63, 20)
        Me.c_i2.TabIndex = 15
        Me.c_i2.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'c_i1
        '
        Me.c_i1.Location = New System.Drawing.Point(234, 124)
        Me.c_i1.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.c_i1.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.c_i1.Name = "c_i1"
        Me.c_i1.Size = New System.Drawing.Size(63, 20)
        Me.c_i1.TabIndex = 14
        Me.c_i1.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'c_i0
        '
        Me.c_i0.Location = New System.Drawing.Point(234, 98)
        Me.c_i0.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.c_i0.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.c_i0.Name = "c_i0"
        Me.c_i0.Size = New System.Drawing.Size(63, 20)
        Me.c_i0.TabIndex = 13
        Me.c_i0.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'c_i3
        '
        Me.c_i3.Location = New System.Drawing.Point(234, 19)
        Me.c_i3.Maximum = New Decimal(New Integer() {1600, 0, 0, 0})
        Me.c_i3.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.c_i3.Name = "c_i3"
        Me.c_i3.Size = New System.Drawing.Size(63, 20)
        Me.c_i3.TabIndex = 12
        Me.c_i3.Value = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(165, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Altezza carattere per le didascalie"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(201, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Altezza carattere per le tabelle numeriche"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Altezza carattere per i paragrafi"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(184, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Massima altezza in cm di un'immagine"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Massima larghezza in cm di un'immagine"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Massima dimensione in pixel di un'immagine"
        '
        'c_bt_canc
        '
        Me.c_bt_canc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_canc.Image = CType(resources.GetObject("c_bt_canc.Image"), System.Drawing.Image)
        Me.c_bt_canc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_canc.Location = New System.Drawing.Point(241, 261)
        Me.c_bt_canc.Name = "c_bt_canc"
        Me.c_bt_canc.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_canc.TabIndex = 12
        Me.c_bt_canc.Text = "    Annulla"
        Me.c_bt_canc.UseVisualStyleBackColor = True
        '
        'c_bt_ok
        '
        Me.c_bt_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_ok.Image = CType(resources.GetObject("c_bt_ok.Image"), System.Drawing.Image)
        Me.c_bt_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_ok.Location = New System.Drawing.Point(160, 261)
        Me.c_bt_ok.Name = "c_bt_ok"
        Me.c_bt_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_bt_ok.TabIndex = 11
        Me.c_bt_ok.Text = "OK"
        Me.c_bt_ok.UseVisualStyleBackColor = True
        '
        'c_bt_re
        '
        Me.c_bt_re.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_bt_re.Image = CType(resources.GetObject("c_bt_re.Image"), System.Drawing.Image)
        Me.c_bt_re.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_bt_re.Location = New System.Drawing.Point(64, 261)
        Me.c_bt_re.Name = "c_bt_re"
        Me.c_bt_re.Size = New System.Drawing.Size(90, 23)
        Me.c_bt_re.TabIndex = 19
        Me.c_bt_re.Text = "    Reimposta"
        Me.c_bt_re.UseVisualStyleBackColor = True
        '
        'OpzioniRelazione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(328, 296)
        Me.Controls.Add(Me.c_bt_re)
        Me.Controls.Add(Me.c_bt_canc)
        Me.Controls.Add(Me.c_bt_ok)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpzioniRelazione"
        Me.ShowInTaskbar = False
        Me.Text = "Opzioni Relazione"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.c_d1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_d0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_i2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_i1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_i0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.c_i3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents c_s0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents c_d1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_d0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_i2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_i1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_i0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents c_i3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_bt_canc As System.Windows.Forms.Button
    Friend WithEvents c_bt_ok As System.Windows.Forms.Button
    Friend WithEvents c_bt_re As System.Windows.Forms.Button
    Friend WithEvents c_is0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
End Namespace
