<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principale
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Me.c_esc = New System.Windows.Forms.Button()
        Me.c_num_sde = New System.Windows.Forms.TextBox()
        Me.c_num_src = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.c_num_ant = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.c_val_ant = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_val_sde = New System.Windows.Forms.TextBox()
        Me.c_val_src = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_imp = New System.Windows.Forms.Button()
        Me.c_rb0 = New System.Windows.Forms.RadioButton()
        Me.c_rb1 = New System.Windows.Forms.RadioButton()
        Me.c_rb2 = New System.Windows.Forms.RadioButton()
        Me.c_rb3 = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'c_esc
        '
        Me.c_esc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_esc.Image = CType(resources.GetObject("c_esc.Image"), System.Drawing.Image)
        Me.c_esc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_esc.Location = New System.Drawing.Point(315, 318)
        Me.c_esc.Name = "c_esc"
        Me.c_esc.Size = New System.Drawing.Size(75, 34)
        Me.c_esc.TabIndex = 0
        Me.c_esc.Text = "    Esci"
        Me.c_esc.UseVisualStyleBackColor = True
        '
        'c_num_sde
        '
        Me.c_num_sde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_num_sde.Enabled = False
        Me.c_num_sde.Location = New System.Drawing.Point(190, 17)
        Me.c_num_sde.Name = "c_num_sde"
        Me.c_num_sde.Size = New System.Drawing.Size(176, 20)
        Me.c_num_sde.TabIndex = 1
        '
        'c_num_src
        '
        Me.c_num_src.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_num_src.Enabled = False
        Me.c_num_src.Location = New System.Drawing.Point(190, 43)
        Me.c_num_src.Name = "c_num_src"
        Me.c_num_src.Size = New System.Drawing.Size(176, 20)
        Me.c_num_src.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Separatore decimale"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Simbolo raggruppamento cifre"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.c_num_ant)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.c_num_sde)
        Me.GroupBox1.Controls.Add(Me.c_num_src)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 103)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 101)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Numeri"
        '
        'c_num_ant
        '
        Me.c_num_ant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_num_ant.Enabled = False
        Me.c_num_ant.Location = New System.Drawing.Point(190, 69)
        Me.c_num_ant.Name = "c_num_ant"
        Me.c_num_ant.ReadOnly = True
        Me.c_num_ant.Size = New System.Drawing.Size(176, 20)
        Me.c_num_ant.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Location = New System.Drawing.Point(6, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "      Anteprima:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.c_val_ant)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.c_val_sde)
        Me.GroupBox2.Controls.Add(Me.c_val_src)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 210)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(378, 101)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Valuta"
        '
        'c_val_ant
        '
        Me.c_val_ant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_val_ant.Enabled = False
        Me.c_val_ant.Location = New System.Drawing.Point(190, 69)
        Me.c_val_ant.Name = "c_val_ant"
        Me.c_val_ant.ReadOnly = True
        Me.c_val_ant.Size = New System.Drawing.Size(176, 20)
        Me.c_val_ant.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label6.Location = New System.Drawing.Point(6, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "      Anteprima:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Separatore decimale"
        '
        'c_val_sde
        '
        Me.c_val_sde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_val_sde.Enabled = False
        Me.c_val_sde.Location = New System.Drawing.Point(190, 17)
        Me.c_val_sde.Name = "c_val_sde"
        Me.c_val_sde.Size = New System.Drawing.Size(176, 20)
        Me.c_val_sde.TabIndex = 1
        '
        'c_val_src
        '
        Me.c_val_src.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_val_src.Enabled = False
        Me.c_val_src.Location = New System.Drawing.Point(190, 43)
        Me.c_val_src.Name = "c_val_src"
        Me.c_val_src.Size = New System.Drawing.Size(176, 20)
        Me.c_val_src.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Simbolo raggruppamento cifre"
        '
        'c_imp
        '
        Me.c_imp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.c_imp.Image = CType(resources.GetObject("c_imp.Image"), System.Drawing.Image)
        Me.c_imp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_imp.Location = New System.Drawing.Point(212, 318)
        Me.c_imp.Name = "c_imp"
        Me.c_imp.Size = New System.Drawing.Size(97, 34)
        Me.c_imp.TabIndex = 11
        Me.c_imp.Text = "    Imposta"
        Me.c_imp.UseVisualStyleBackColor = True
        '
        'c_rb0
        '
        Me.c_rb0.Checked = True
        Me.c_rb0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_rb0.Image = CType(resources.GetObject("c_rb0.Image"), System.Drawing.Image)
        Me.c_rb0.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_rb0.Location = New System.Drawing.Point(3, 3)
        Me.c_rb0.Name = "c_rb0"
        Me.c_rb0.Size = New System.Drawing.Size(201, 36)
        Me.c_rb0.TabIndex = 12
        Me.c_rb0.TabStop = True
        Me.c_rb0.Text = "          Impostazioni predefinite"
        Me.c_rb0.UseVisualStyleBackColor = True
        '
        'c_rb1
        '
        Me.c_rb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_rb1.Image = CType(resources.GetObject("c_rb1.Image"), System.Drawing.Image)
        Me.c_rb1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_rb1.Location = New System.Drawing.Point(3, 45)
        Me.c_rb1.Name = "c_rb1"
        Me.c_rb1.Size = New System.Drawing.Size(201, 37)
        Me.c_rb1.TabIndex = 13
        Me.c_rb1.Text = "          Impostazioni per Prinera"
        Me.c_rb1.UseVisualStyleBackColor = True
        '
        'c_rb2
        '
        Me.c_rb2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_rb2.Image = CType(resources.GetObject("c_rb2.Image"), System.Drawing.Image)
        Me.c_rb2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_rb2.Location = New System.Drawing.Point(210, 3)
        Me.c_rb2.Name = "c_rb2"
        Me.c_rb2.Size = New System.Drawing.Size(165, 36)
        Me.c_rb2.TabIndex = 14
        Me.c_rb2.Text = "          Personalizzate"
        Me.c_rb2.UseVisualStyleBackColor = True
        '
        'c_rb3
        '
        Me.c_rb3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.c_rb3.Image = CType(resources.GetObject("c_rb3.Image"), System.Drawing.Image)
        Me.c_rb3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_rb3.Location = New System.Drawing.Point(210, 45)
        Me.c_rb3.Name = "c_rb3"
        Me.c_rb3.Size = New System.Drawing.Size(165, 37)
        Me.c_rb3.TabIndex = 15
        Me.c_rb3.Text = "          Leggi valori attuali"
        Me.c_rb3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.c_rb0, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.c_rb3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.c_rb1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.c_rb2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(378, 85)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'Principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(402, 364)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.c_imp)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.c_esc)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Principale"
        Me.Text = "Aggiorna Opzioni Lingua"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents c_esc As System.Windows.Forms.Button
    Friend WithEvents c_num_sde As System.Windows.Forms.TextBox
    Friend WithEvents c_num_src As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents c_val_sde As System.Windows.Forms.TextBox
    Friend WithEvents c_val_src As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents c_imp As System.Windows.Forms.Button
    Friend WithEvents c_rb0 As System.Windows.Forms.RadioButton
    Friend WithEvents c_rb1 As System.Windows.Forms.RadioButton
    Friend WithEvents c_rb2 As System.Windows.Forms.RadioButton
    Friend WithEvents c_rb3 As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents c_num_ant As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents c_val_ant As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
