<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class L00_archivio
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
    'Non modificarla nel befitor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LB_datimateriale_c = New System.Windows.Forms.ListBox()
        Me.carica_c = New System.Windows.Forms.Button()
        Me.annulla_c = New System.Windows.Forms.Button()
        Me.immagine_c = New System.Windows.Forms.Button()
        Me.LB_nomiFile_c = New System.Windows.Forms.ListBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.norma_c = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.descrizNorma_c = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.titolo_dati_materiali_c = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.descrizClasse_c = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tipoLegnClasse_c = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.urlnorma_c = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'LB_datimateriale_c
        '
        Me.LB_datimateriale_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_datimateriale_c.FormattingEnabled = True
        Me.LB_datimateriale_c.ItemHeight = 24
        Me.LB_datimateriale_c.Location = New System.Drawing.Point(410, 56)
        Me.LB_datimateriale_c.Margin = New System.Windows.Forms.Padding(6)
        Me.LB_datimateriale_c.Name = "LB_datimateriale_c"
        Me.LB_datimateriale_c.Size = New System.Drawing.Size(1474, 532)
        Me.LB_datimateriale_c.TabIndex = 0
        '
        'carica_c
        '
        Me.carica_c.Location = New System.Drawing.Point(1472, 607)
        Me.carica_c.Margin = New System.Windows.Forms.Padding(6)
        Me.carica_c.Name = "carica_c"
        Me.carica_c.Size = New System.Drawing.Size(200, 54)
        Me.carica_c.TabIndex = 1
        Me.carica_c.Text = "CARICA"
        Me.carica_c.UseVisualStyleBackColor = True
        '
        'annulla_c
        '
        Me.annulla_c.Location = New System.Drawing.Point(1684, 607)
        Me.annulla_c.Margin = New System.Windows.Forms.Padding(6)
        Me.annulla_c.Name = "annulla_c"
        Me.annulla_c.Size = New System.Drawing.Size(146, 54)
        Me.annulla_c.TabIndex = 2
        Me.annulla_c.Text = "ANNULLA"
        Me.annulla_c.UseVisualStyleBackColor = True
        '
        'immagine_c
        '
        Me.immagine_c.Location = New System.Drawing.Point(1842, 607)
        Me.immagine_c.Margin = New System.Windows.Forms.Padding(6)
        Me.immagine_c.Name = "immagine_c"
        Me.immagine_c.Size = New System.Drawing.Size(42, 54)
        Me.immagine_c.TabIndex = 91
        Me.immagine_c.Text = "<"
        Me.immagine_c.UseVisualStyleBackColor = True
        '
        'LB_nomiFile_c
        '
        Me.LB_nomiFile_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_nomiFile_c.FormattingEnabled = True
        Me.LB_nomiFile_c.ItemHeight = 24
        Me.LB_nomiFile_c.Location = New System.Drawing.Point(10, 56)
        Me.LB_nomiFile_c.Margin = New System.Windows.Forms.Padding(6)
        Me.LB_nomiFile_c.Name = "LB_nomiFile_c"
        Me.LB_nomiFile_c.Size = New System.Drawing.Size(392, 316)
        Me.LB_nomiFile_c.TabIndex = 97
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(15, 525)
        Me.Label19.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 25)
        Me.Label19.TabIndex = 101
        Me.Label19.Text = "Norma :"
        '
        'norma_c
        '
        Me.norma_c.Location = New System.Drawing.Point(13, 557)
        Me.norma_c.Margin = New System.Windows.Forms.Padding(6)
        Me.norma_c.Name = "norma_c"
        Me.norma_c.ReadOnly = True
        Me.norma_c.Size = New System.Drawing.Size(386, 31)
        Me.norma_c.TabIndex = 100
        Me.norma_c.Text = "UNI EN 338"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(15, 378)
        Me.Label14.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(197, 25)
        Me.Label14.TabIndex = 99
        Me.Label14.Text = "Descrizione norma:"
        '
        'descrizNorma_c
        '
        Me.descrizNorma_c.Location = New System.Drawing.Point(13, 410)
        Me.descrizNorma_c.Margin = New System.Windows.Forms.Padding(6)
        Me.descrizNorma_c.Name = "descrizNorma_c"
        Me.descrizNorma_c.ReadOnly = True
        Me.descrizNorma_c.Size = New System.Drawing.Size(386, 31)
        Me.descrizNorma_c.TabIndex = 98
        Me.descrizNorma_c.Text = "Legno massiccio"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 21)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 25)
        Me.Label1.TabIndex = 102
        Me.Label1.Text = "FILE DATI :"
        '
        'titolo_dati_materiali_c
        '
        Me.titolo_dati_materiali_c.AutoSize = True
        Me.titolo_dati_materiali_c.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titolo_dati_materiali_c.Location = New System.Drawing.Point(412, 19)
        Me.titolo_dati_materiali_c.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.titolo_dati_materiali_c.Name = "titolo_dati_materiali_c"
        Me.titolo_dati_materiali_c.Size = New System.Drawing.Size(1336, 24)
        Me.titolo_dati_materiali_c.TabIndex = 103
        Me.titolo_dati_materiali_c.Text = "  |classi    | fmk  | ft0k |ft90k | fc0k |fc90k | fvk  |  E0m  | E005  | E90m  |  Gm " & _
    "  |  Rok |  Rom |"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(406, 597)
        Me.Label2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(205, 25)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "Descrizione classe :"
        '
        'descrizClasse_c
        '
        Me.descrizClasse_c.Location = New System.Drawing.Point(410, 628)
        Me.descrizClasse_c.Margin = New System.Windows.Forms.Padding(6)
        Me.descrizClasse_c.Name = "descrizClasse_c"
        Me.descrizClasse_c.ReadOnly = True
        Me.descrizClasse_c.Size = New System.Drawing.Size(386, 31)
        Me.descrizClasse_c.TabIndex = 104
        Me.descrizClasse_c.Text = "Legno massiccio"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(900, 599)
        Me.Label3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 25)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "Tipo legno :"
        '
        'tipoLegnClasse_c
        '
        Me.tipoLegnClasse_c.Location = New System.Drawing.Point(904, 630)
        Me.tipoLegnClasse_c.Margin = New System.Windows.Forms.Padding(6)
        Me.tipoLegnClasse_c.Name = "tipoLegnClasse_c"
        Me.tipoLegnClasse_c.ReadOnly = True
        Me.tipoLegnClasse_c.Size = New System.Drawing.Size(386, 31)
        Me.tipoLegnClasse_c.TabIndex = 106
        Me.tipoLegnClasse_c.Text = "Legno massiccio"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 462)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 25)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = "URL:"
        '
        'urlnorma_c
        '
        Me.urlnorma_c.Location = New System.Drawing.Point(15, 487)
        Me.urlnorma_c.Name = "urlnorma_c"
        Me.urlnorma_c.Size = New System.Drawing.Size(384, 25)
        Me.urlnorma_c.TabIndex = 110
        Me.urlnorma_c.TabStop = True
        Me.urlnorma_c.Tag = "www.produttore.example"
        Me.urlnorma_c.Text = "url norma"
        '
        'L00_archivio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1900, 676)
        Me.Controls.Add(Me.urlnorma_c)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tipoLegnClasse_c)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.descrizClasse_c)
        Me.Controls.Add(Me.titolo_dati_materiali_c)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.norma_c)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.descrizNorma_c)
        Me.Controls.Add(Me.LB_nomiFile_c)
        Me.Controls.Add(Me.immagine_c)
        Me.Controls.Add(Me.annulla_c)
        Me.Controls.Add(Me.carica_c)
        Me.Controls.Add(Me.LB_datimateriale_c)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "L00_archivio"
        Me.Text = "LEGNO - ARCHIVIO MATERIALI"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LB_datimateriale_c As System.Windows.Forms.ListBox
    Friend WithEvents carica_c As System.Windows.Forms.Button
    Friend WithEvents annulla_c As System.Windows.Forms.Button
    Friend WithEvents immagine_c As System.Windows.Forms.Button
    Friend WithEvents LB_nomiFile_c As System.Windows.Forms.ListBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents norma_c As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents descrizNorma_c As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents titolo_dati_materiali_c As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents descrizClasse_c As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tipoLegnClasse_c As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents urlnorma_c As System.Windows.Forms.LinkLabel
End Class
