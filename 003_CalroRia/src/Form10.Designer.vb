<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form10
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lab_err As System.Windows.Forms.Label
    Friend WithEvents err_prov As System.Windows.Forms.ErrorProvider
    Friend WithEvents ApriFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ApriTasto As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_locsito As System.Windows.Forms.TextBox
    Friend WithEvents txt_committente As System.Windows.Forms.TextBox
    Friend WithEvents txt_dataril As System.Windows.Forms.TextBox
    Friend WithEvents txt_caratteristiche As System.Windows.Forms.TextBox
    Friend WithEvents txt_operatore As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_impresa As System.Windows.Forms.TextBox
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form10))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.lab_err = New System.Windows.Forms.Label
        Me.err_prov = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ApriFile = New System.Windows.Forms.OpenFileDialog
        Me.ApriTasto = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_locsito = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_committente = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_dataril = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_caratteristiche = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_operatore = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_impresa = New System.Windows.Forms.TextBox
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(280, 400)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 30)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "   Conferma"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(392, 400)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 30)
        Me.Button2.TabIndex = 17
        Me.Button2.Text = "    Annulla"
        '
        'lab_err
        '
        Me.lab_err.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lab_err.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_err.Location = New System.Drawing.Point(24, 408)
        Me.lab_err.Name = "lab_err"
        Me.lab_err.Size = New System.Drawing.Size(104, 20)
        Me.lab_err.TabIndex = 18
        Me.lab_err.Text = "Cambio Logo :"
        '
        'err_prov
        '
        Me.err_prov.ContainerControl = Me
        '
        'ApriTasto
        '
        Me.ApriTasto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ApriTasto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApriTasto.Location = New System.Drawing.Point(136, 400)
        Me.ApriTasto.Name = "ApriTasto"
        Me.ApriTasto.Size = New System.Drawing.Size(56, 30)
        Me.ApriTasto.TabIndex = 19
        Me.ApriTasto.Text = "Cerca"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Località Sito :"
        '
        'txt_locsito
        '
        Me.txt_locsito.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txt_locsito.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_locsito.Location = New System.Drawing.Point(185, 151)
        Me.txt_locsito.Name = "txt_locsito"
        Me.txt_locsito.Size = New System.Drawing.Size(295, 23)
        Me.txt_locsito.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Committente :"
        '
        'txt_committente
        '
        Me.txt_committente.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txt_committente.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_committente.Location = New System.Drawing.Point(185, 111)
        Me.txt_committente.Name = "txt_committente"
        Me.txt_committente.Size = New System.Drawing.Size(295, 23)
        Me.txt_committente.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Data Rilievo :"
        '
        'txt_dataril
        '
        Me.txt_dataril.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txt_dataril.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_dataril.Location = New System.Drawing.Point(185, 191)
        Me.txt_dataril.Name = "txt_dataril"
        Me.txt_dataril.Size = New System.Drawing.Size(295, 23)
        Me.txt_dataril.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 272)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 32)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Principali caratteristiche del sito in esame :"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(304, 24)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "Immettere i dati generali inerenti al sito in esame:"
        '
        'txt_caratteristiche
        '
        Me.txt_caratteristiche.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txt_caratteristiche.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txt_caratteristiche.Location = New System.Drawing.Point(185, 269)
        Me.txt_caratteristiche.MaxLength = 500
        Me.txt_caratteristiche.Multiline = True
        Me.txt_caratteristiche.Name = "txt_caratteristiche"
        Me.txt_caratteristiche.Size = New System.Drawing.Size(295, 109)
        Me.txt_caratteristiche.TabIndex = 137
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(24, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.TabIndex = 139
        Me.Label6.Text = "Operatore :"
        '
        'txt_operatore
        '
        Me.txt_operatore.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txt_operatore.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_operatore.Location = New System.Drawing.Point(185, 230)
        Me.txt_operatore.Name = "txt_operatore"
        Me.txt_operatore.Size = New System.Drawing.Size(295, 23)
        Me.txt_operatore.TabIndex = 138
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 20)
        Me.Label7.TabIndex = 141
        Me.Label7.Text = "Impresa :"
        '
        'txt_impresa
        '
        Me.txt_impresa.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txt_impresa.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_impresa.Location = New System.Drawing.Point(185, 71)
        Me.txt_impresa.Name = "txt_impresa"
        Me.txt_impresa.Size = New System.Drawing.Size(295, 23)
        Me.txt_impresa.TabIndex = 140
        '
        'Form10
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(514, 472)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_impresa)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_operatore)
        Me.Controls.Add(Me.txt_caratteristiche)
        Me.Controls.Add(Me.txt_dataril)
        Me.Controls.Add(Me.txt_committente)
        Me.Controls.Add(Me.txt_locsito)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ApriTasto)
        Me.Controls.Add(Me.lab_err)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(140, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form10"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dati generali "
        CType(Me.err_prov, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
