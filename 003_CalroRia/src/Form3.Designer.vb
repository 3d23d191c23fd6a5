<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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

    Friend WithEvents p_scelte As System.Windows.Forms.Panel
    Friend WithEvents bt_calcola As System.Windows.Forms.Button
    Friend WithEvents bt_azzera As System.Windows.Forms.Button
    Friend WithEvents bt_annulla As System.Windows.Forms.Button
    Friend WithEvents lb_risultato As System.Windows.Forms.Label
    Friend WithEvents gb_p1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_p1_MaggioreDi250 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p1_Tra100E250 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p1_Tra50E100 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p1_Tra25E50 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p1_Tra5E25 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p1_Tra1E5 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p1_MinoreDi1 As System.Windows.Forms.RadioButton
    Friend WithEvents gb_p2 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_p2_Tra90E100 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p2_Tra75E90 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p2_Tra50E75 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p2_Tra25E50 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p2_MinoreDi25 As System.Windows.Forms.RadioButton
    Friend WithEvents gb_p3 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_p3_MaggioreDi2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p3_Tra0p6E2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p3_Tra0p2E0p6 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p3_Tra60E200 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p3_MinoreDi60 As System.Windows.Forms.RadioButton
    Friend WithEvents gb_p4 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_p4_MoltoScabre As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_PocoScabreD As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_PocoScabreS As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_Lisce As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p4_RiempS As System.Windows.Forms.RadioButton
    Friend WithEvents gb_p5 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_p5_Nessuna As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p5_MinoreDi10 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p5_Tra10E25 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p5_Tra25E125 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p5_MaggioreDi125 As System.Windows.Forms.RadioButton
    Friend WithEvents gb_p6i As System.Windows.Forms.GroupBox
    Friend WithEvents rb_p6i_MoltoFavorevole As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p6i_Favorevole As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p6i_Mediocre As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p6i_Sfavorevole As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p6i_MoltoSfavorevole As System.Windows.Forms.RadioButton
    Friend WithEvents gb_p6o As System.Windows.Forms.GroupBox
    Friend WithEvents rb_p6o_Gallerie As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p6o_Fondazioni As System.Windows.Forms.RadioButton
    Friend WithEvents rb_p6o_Pendii As System.Windows.Forms.RadioButton

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.p_scelte = New System.Windows.Forms.Panel()
        Me.bt_calcola = New System.Windows.Forms.Button()
        Me.bt_azzera = New System.Windows.Forms.Button()
        Me.bt_annulla = New System.Windows.Forms.Button()
        Me.lb_risultato = New System.Windows.Forms.Label()
        Me.gb_p1 = New System.Windows.Forms.GroupBox()
        Me.rb_p1_MaggioreDi250 = New System.Windows.Forms.RadioButton()
        Me.rb_p1_Tra100E250 = New System.Windows.Forms.RadioButton()
        Me.rb_p1_Tra50E100 = New System.Windows.Forms.RadioButton()
        Me.rb_p1_Tra25E50 = New System.Windows.Forms.RadioButton()
        Me.rb_p1_Tra5E25 = New System.Windows.Forms.RadioButton()
        Me.rb_p1_Tra1E5 = New System.Windows.Forms.RadioButton()
        Me.rb_p1_MinoreDi1 = New System.Windows.Forms.RadioButton()
        Me.gb_p2 = New System.Windows.Forms.GroupBox()
        Me.rb_p2_Tra90E100 = New System.Windows.Forms.RadioButton()
        Me.rb_p2_Tra75E90 = New System.Windows.Forms.RadioButton()
        Me.rb_p2_Tra50E75 = New System.Windows.Forms.RadioButton()
        Me.rb_p2_Tra25E50 = New System.Windows.Forms.RadioButton()
        Me.rb_p2_MinoreDi25 = New System.Windows.Forms.RadioButton()
        Me.gb_p3 = New System.Windows.Forms.GroupBox()
        Me.rb_p3_MaggioreDi2 = New System.Windows.Forms.RadioButton()
        Me.rb_p3_Tra0p6E2 = New System.Windows.Forms.RadioButton()
        Me.rb_p3_Tra0p2E0p6 = New System.Windows.Forms.RadioButton()
        Me.rb_p3_Tra60E200 = New System.Windows.Forms.RadioButton()
        Me.rb_p3_MinoreDi60 = New System.Windows.Forms.RadioButton()
        Me.gb_p4 = New System.Windows.Forms.GroupBox()
        Me.rb_p4_MoltoScabre = New System.Windows.Forms.RadioButton()
        Me.rb_p4_PocoScabreD = New System.Windows.Forms.RadioButton()
        Me.rb_p4_PocoScabreS = New System.Windows.Forms.RadioButton()
        Me.rb_p4_Lisce = New System.Windows.Forms.RadioButton()
        Me.rb_p4_RiempS = New System.Windows.Forms.RadioButton()
        Me.gb_p5 = New System.Windows.Forms.GroupBox()
        Me.rb_p5_Nessuna = New System.Windows.Forms.RadioButton()
        Me.rb_p5_MinoreDi10 = New System.Windows.Forms.RadioButton()
        Me.rb_p5_Tra10E25 = New System.Windows.Forms.RadioButton()
        Me.rb_p5_Tra25E125 = New System.Windows.Forms.RadioButton()
        Me.rb_p5_MaggioreDi125 = New System.Windows.Forms.RadioButton()
        Me.gb_p6i = New System.Windows.Forms.GroupBox()
        Me.rb_p6i_MoltoFavorevole = New System.Windows.Forms.RadioButton()
        Me.rb_p6i_Favorevole = New System.Windows.Forms.RadioButton()
        Me.rb_p6i_Mediocre = New System.Windows.Forms.RadioButton()
        Me.rb_p6i_Sfavorevole = New System.Windows.Forms.RadioButton()
        Me.rb_p6i_MoltoSfavorevole = New System.Windows.Forms.RadioButton()
        Me.gb_p6o = New System.Windows.Forms.GroupBox()
        Me.rb_p6o_Gallerie = New System.Windows.Forms.RadioButton()
        Me.rb_p6o_Fondazioni = New System.Windows.Forms.RadioButton()
        Me.rb_p6o_Pendii = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        Me.rb_p1_MaggioreDi250.AutoSize = True
        Me.rb_p1_MaggioreDi250.Location = New System.Drawing.Point(10, 18)
        Me.rb_p1_MaggioreDi250.Name = "rb_p1_MaggioreDi250"
        Me.rb_p1_MaggioreDi250.TabIndex = 0
        Me.rb_p1_MaggioreDi250.TabStop = True
        Me.rb_p1_MaggioreDi250.Text = "> 250 [MPa]  [15]"
        Me.rb_p1_MaggioreDi250.UseVisualStyleBackColor = True
        Me.rb_p1_Tra100E250.AutoSize = True
        Me.rb_p1_Tra100E250.Location = New System.Drawing.Point(10, 38)
        Me.rb_p1_Tra100E250.Name = "rb_p1_Tra100E250"
        Me.rb_p1_Tra100E250.TabIndex = 1
        Me.rb_p1_Tra100E250.TabStop = True
        Me.rb_p1_Tra100E250.Text = "tra 100 e 250 [MPa]  [12]"
        Me.rb_p1_Tra100E250.UseVisualStyleBackColor = True
        Me.rb_p1_Tra50E100.AutoSize = True
        Me.rb_p1_Tra50E100.Location = New System.Drawing.Point(10, 58)
        Me.rb_p1_Tra50E100.Name = "rb_p1_Tra50E100"
        Me.rb_p1_Tra50E100.TabIndex = 2
        Me.rb_p1_Tra50E100.TabStop = True
        Me.rb_p1_Tra50E100.Text = "tra 50 e 100 [MPa]  [7]"
        Me.rb_p1_Tra50E100.UseVisualStyleBackColor = True
        Me.rb_p1_Tra25E50.AutoSize = True
        Me.rb_p1_Tra25E50.Location = New System.Drawing.Point(10, 78)
        Me.rb_p1_Tra25E50.Name = "rb_p1_Tra25E50"
        Me.rb_p1_Tra25E50.TabIndex = 3
        Me.rb_p1_Tra25E50.TabStop = True
        Me.rb_p1_Tra25E50.Text = "tra 25 e 50 [MPa]  [4]"
        Me.rb_p1_Tra25E50.UseVisualStyleBackColor = True
        Me.rb_p1_Tra5E25.AutoSize = True
        Me.rb_p1_Tra5E25.Location = New System.Drawing.Point(10, 98)
        Me.rb_p1_Tra5E25.Name = "rb_p1_Tra5E25"
        Me.rb_p1_Tra5E25.TabIndex = 4
        Me.rb_p1_Tra5E25.TabStop = True
        Me.rb_p1_Tra5E25.Text = "tra 5 e 25 [MPa]  [2]"
        Me.rb_p1_Tra5E25.UseVisualStyleBackColor = True
        Me.rb_p1_Tra1E5.AutoSize = True
        Me.rb_p1_Tra1E5.Location = New System.Drawing.Point(10, 118)
        Me.rb_p1_Tra1E5.Name = "rb_p1_Tra1E5"
        Me.rb_p1_Tra1E5.TabIndex = 5
        Me.rb_p1_Tra1E5.TabStop = True
        Me.rb_p1_Tra1E5.Text = "tra 1 e 5 [MPa]  [1]"
        Me.rb_p1_Tra1E5.UseVisualStyleBackColor = True
        Me.rb_p1_MinoreDi1.AutoSize = True
        Me.rb_p1_MinoreDi1.Location = New System.Drawing.Point(10, 138)
        Me.rb_p1_MinoreDi1.Name = "rb_p1_MinoreDi1"
        Me.rb_p1_MinoreDi1.TabIndex = 6
        Me.rb_p1_MinoreDi1.TabStop = True
        Me.rb_p1_MinoreDi1.Text = "< 1 [MPa]  [0]"
        Me.rb_p1_MinoreDi1.UseVisualStyleBackColor = True
        Me.gb_p1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_p1_MaggioreDi250, Me.rb_p1_Tra100E250, Me.rb_p1_Tra50E100, Me.rb_p1_Tra25E50, Me.rb_p1_Tra5E25, Me.rb_p1_Tra1E5, Me.rb_p1_MinoreDi1})
        Me.gb_p1.Location = New System.Drawing.Point(8, 8)
        Me.gb_p1.Name = "gb_p1"
        Me.gb_p1.Size = New System.Drawing.Size(700, 164)
        Me.gb_p1.TabStop = False
        Me.gb_p1.Text = "A1 - Resistenza a compressione uniassiale della roccia intatta"
        Me.rb_p2_Tra90E100.AutoSize = True
        Me.rb_p2_Tra90E100.Location = New System.Drawing.Point(10, 18)
        Me.rb_p2_Tra90E100.Name = "rb_p2_Tra90E100"
        Me.rb_p2_Tra90E100.TabIndex = 0
        Me.rb_p2_Tra90E100.TabStop = True
        Me.rb_p2_Tra90E100.Text = "tra 90 e 100%  [20]"
        Me.rb_p2_Tra90E100.UseVisualStyleBackColor = True
        Me.rb_p2_Tra75E90.AutoSize = True
        Me.rb_p2_Tra75E90.Location = New System.Drawing.Point(10, 38)
        Me.rb_p2_Tra75E90.Name = "rb_p2_Tra75E90"
        Me.rb_p2_Tra75E90.TabIndex = 1
        Me.rb_p2_Tra75E90.TabStop = True
        Me.rb_p2_Tra75E90.Text = "tra 75 e 90%  [17]"
        Me.rb_p2_Tra75E90.UseVisualStyleBackColor = True
        Me.rb_p2_Tra50E75.AutoSize = True
        Me.rb_p2_Tra50E75.Location = New System.Drawing.Point(10, 58)
        Me.rb_p2_Tra50E75.Name = "rb_p2_Tra50E75"
        Me.rb_p2_Tra50E75.TabIndex = 2
        Me.rb_p2_Tra50E75.TabStop = True
        Me.rb_p2_Tra50E75.Text = "tra 50 e 75%  [13]"
        Me.rb_p2_Tra50E75.UseVisualStyleBackColor = True
        Me.rb_p2_Tra25E50.AutoSize = True
        Me.rb_p2_Tra25E50.Location = New System.Drawing.Point(10, 78)
        Me.rb_p2_Tra25E50.Name = "rb_p2_Tra25E50"
        Me.rb_p2_Tra25E50.TabIndex = 3
        Me.rb_p2_Tra25E50.TabStop = True
        Me.rb_p2_Tra25E50.Text = "tra 25 e 50%  [8]"
        Me.rb_p2_Tra25E50.UseVisualStyleBackColor = True
        Me.rb_p2_MinoreDi25.AutoSize = True
        Me.rb_p2_MinoreDi25.Location = New System.Drawing.Point(10, 98)
        Me.rb_p2_MinoreDi25.Name = "rb_p2_MinoreDi25"
        Me.rb_p2_MinoreDi25.TabIndex = 4
        Me.rb_p2_MinoreDi25.TabStop = True
        Me.rb_p2_MinoreDi25.Text = "minore del 25%  [3]"
        Me.rb_p2_MinoreDi25.UseVisualStyleBackColor = True
        Me.gb_p2.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_p2_Tra90E100, Me.rb_p2_Tra75E90, Me.rb_p2_Tra50E75, Me.rb_p2_Tra25E50, Me.rb_p2_MinoreDi25})
        Me.gb_p2.Location = New System.Drawing.Point(8, 178)
        Me.gb_p2.Name = "gb_p2"
        Me.gb_p2.Size = New System.Drawing.Size(700, 124)
        Me.gb_p2.TabStop = False
        Me.gb_p2.Text = "A2 - RQD (Rock Quality Designation)"
        Me.rb_p3_MaggioreDi2.AutoSize = True
        Me.rb_p3_MaggioreDi2.Location = New System.Drawing.Point(10, 18)
        Me.rb_p3_MaggioreDi2.Name = "rb_p3_MaggioreDi2"
        Me.rb_p3_MaggioreDi2.TabIndex = 0
        Me.rb_p3_MaggioreDi2.TabStop = True
        Me.rb_p3_MaggioreDi2.Text = "> 2 m  [20]"
        Me.rb_p3_MaggioreDi2.UseVisualStyleBackColor = True
        Me.rb_p3_Tra0p6E2.AutoSize = True
        Me.rb_p3_Tra0p6E2.Location = New System.Drawing.Point(10, 38)
        Me.rb_p3_Tra0p6E2.Name = "rb_p3_Tra0p6E2"
        Me.rb_p3_Tra0p6E2.TabIndex = 1
        Me.rb_p3_Tra0p6E2.TabStop = True
        Me.rb_p3_Tra0p6E2.Text = "tra 0.6 e 2 m  [15]"
        Me.rb_p3_Tra0p6E2.UseVisualStyleBackColor = True
        Me.rb_p3_Tra0p2E0p6.AutoSize = True
        Me.rb_p3_Tra0p2E0p6.Location = New System.Drawing.Point(10, 58)
        Me.rb_p3_Tra0p2E0p6.Name = "rb_p3_Tra0p2E0p6"
        Me.rb_p3_Tra0p2E0p6.TabIndex = 2
        Me.rb_p3_Tra0p2E0p6.TabStop = True
        Me.rb_p3_Tra0p2E0p6.Text = "tra 0.2 e 0.6 m  [12]"
        Me.rb_p3_Tra0p2E0p6.UseVisualStyleBackColor = True
        Me.rb_p3_Tra60E200.AutoSize = True
        Me.rb_p3_Tra60E200.Location = New System.Drawing.Point(10, 78)
        Me.rb_p3_Tra60E200.Name = "rb_p3_Tra60E200"
        Me.rb_p3_Tra60E200.TabIndex = 3
        Me.rb_p3_Tra60E200.TabStop = True
        Me.rb_p3_Tra60E200.Text = "tra 60 e 200 mm  [8]"
        Me.rb_p3_Tra60E200.UseVisualStyleBackColor = True
        Me.rb_p3_MinoreDi60.AutoSize = True
        Me.rb_p3_MinoreDi60.Location = New System.Drawing.Point(10, 98)
        Me.rb_p3_MinoreDi60.Name = "rb_p3_MinoreDi60"
        Me.rb_p3_MinoreDi60.TabIndex = 4
        Me.rb_p3_MinoreDi60.TabStop = True
        Me.rb_p3_MinoreDi60.Text = "< di 60 mm  [5]"
        Me.rb_p3_MinoreDi60.UseVisualStyleBackColor = True
        Me.gb_p3.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_p3_MaggioreDi2, Me.rb_p3_Tra0p6E2, Me.rb_p3_Tra0p2E0p6, Me.rb_p3_Tra60E200, Me.rb_p3_MinoreDi60})
        Me.gb_p3.Location = New System.Drawing.Point(8, 308)
        Me.gb_p3.Name = "gb_p3"
        Me.gb_p3.Size = New System.Drawing.Size(700, 124)
        Me.gb_p3.TabStop = False
        Me.gb_p3.Text = "A3 - Spaziatura delle discontinuità"
        Me.rb_p4_MoltoScabre.AutoSize = True
        Me.rb_p4_MoltoScabre.Location = New System.Drawing.Point(10, 18)
        Me.rb_p4_MoltoScabre.Name = "rb_p4_MoltoScabre"
        Me.rb_p4_MoltoScabre.TabIndex = 0
        Me.rb_p4_MoltoScabre.TabStop = True
        Me.rb_p4_MoltoScabre.Text = "molto scabre, non continue, non separate, lembi duri  [30]"
        Me.rb_p4_MoltoScabre.UseVisualStyleBackColor = True
        Me.rb_p4_PocoScabreD.AutoSize = True
        Me.rb_p4_PocoScabreD.Location = New System.Drawing.Point(10, 38)
        Me.rb_p4_PocoScabreD.Name = "rb_p4_PocoScabreD"
        Me.rb_p4_PocoScabreD.TabIndex = 1
        Me.rb_p4_PocoScabreD.TabStop = True
        Me.rb_p4_PocoScabreD.Text = "poco scabre, separazione < 1 mm, lembi duri  [25]"
        Me.rb_p4_PocoScabreD.UseVisualStyleBackColor = True
        Me.rb_p4_PocoScabreS.AutoSize = True
        Me.rb_p4_PocoScabreS.Location = New System.Drawing.Point(10, 58)
        Me.rb_p4_PocoScabreS.Name = "rb_p4_PocoScabreS"
        Me.rb_p4_PocoScabreS.TabIndex = 2
        Me.rb_p4_PocoScabreS.TabStop = True
        Me.rb_p4_PocoScabreS.Text = "poco scabre, separazione < 1 mm, lembi soffici  [20]"
        Me.rb_p4_PocoScabreS.UseVisualStyleBackColor = True
        Me.rb_p4_Lisce.AutoSize = True
        Me.rb_p4_Lisce.Location = New System.Drawing.Point(10, 78)
        Me.rb_p4_Lisce.Name = "rb_p4_Lisce"
        Me.rb_p4_Lisce.TabIndex = 3
        Me.rb_p4_Lisce.TabStop = True
        Me.rb_p4_Lisce.Text = "lisce o con riempimento (< 5 mm) giunti aperti (1-5 mm) e continui  [10]"
        Me.rb_p4_Lisce.UseVisualStyleBackColor = True
        Me.rb_p4_RiempS.AutoSize = True
        Me.rb_p4_RiempS.Location = New System.Drawing.Point(10, 98)
        Me.rb_p4_RiempS.Name = "rb_p4_RiempS"
        Me.rb_p4_RiempS.TabIndex = 4
        Me.rb_p4_RiempS.TabStop = True
        Me.rb_p4_RiempS.Text = "riempimento soffice (> 5 mm)  [0]"
        Me.rb_p4_RiempS.UseVisualStyleBackColor = True
        Me.gb_p4.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_p4_MoltoScabre, Me.rb_p4_PocoScabreD, Me.rb_p4_PocoScabreS, Me.rb_p4_Lisce, Me.rb_p4_RiempS})
        Me.gb_p4.Location = New System.Drawing.Point(8, 438)
        Me.gb_p4.Name = "gb_p4"
        Me.gb_p4.Size = New System.Drawing.Size(700, 124)
        Me.gb_p4.TabStop = False
        Me.gb_p4.Text = "A4 - Condizioni delle discontinuità"
        Me.rb_p5_Nessuna.AutoSize = True
        Me.rb_p5_Nessuna.Location = New System.Drawing.Point(10, 18)
        Me.rb_p5_Nessuna.Name = "rb_p5_Nessuna"
        Me.rb_p5_Nessuna.TabIndex = 0
        Me.rb_p5_Nessuna.TabStop = True
        Me.rb_p5_Nessuna.Text = "nessuna  [15]"
        Me.rb_p5_Nessuna.UseVisualStyleBackColor = True
        Me.rb_p5_MinoreDi10.AutoSize = True
        Me.rb_p5_MinoreDi10.Location = New System.Drawing.Point(10, 38)
        Me.rb_p5_MinoreDi10.Name = "rb_p5_MinoreDi10"
        Me.rb_p5_MinoreDi10.TabIndex = 1
        Me.rb_p5_MinoreDi10.TabStop = True
        Me.rb_p5_MinoreDi10.Text = "< 10 l/min  [10]"
        Me.rb_p5_MinoreDi10.UseVisualStyleBackColor = True
        Me.rb_p5_Tra10E25.AutoSize = True
        Me.rb_p5_Tra10E25.Location = New System.Drawing.Point(10, 58)
        Me.rb_p5_Tra10E25.Name = "rb_p5_Tra10E25"
        Me.rb_p5_Tra10E25.TabIndex = 2
        Me.rb_p5_Tra10E25.TabStop = True
        Me.rb_p5_Tra10E25.Text = "tra 10 e 25 l/min  [7]"
        Me.rb_p5_Tra10E25.UseVisualStyleBackColor = True
        Me.rb_p5_Tra25E125.AutoSize = True
        Me.rb_p5_Tra25E125.Location = New System.Drawing.Point(10, 78)
        Me.rb_p5_Tra25E125.Name = "rb_p5_Tra25E125"
        Me.rb_p5_Tra25E125.TabIndex = 3
        Me.rb_p5_Tra25E125.TabStop = True
        Me.rb_p5_Tra25E125.Text = "tra 25 e 125 l/min  [4]"
        Me.rb_p5_Tra25E125.UseVisualStyleBackColor = True
        Me.rb_p5_MaggioreDi125.AutoSize = True
        Me.rb_p5_MaggioreDi125.Location = New System.Drawing.Point(10, 98)
        Me.rb_p5_MaggioreDi125.Name = "rb_p5_MaggioreDi125"
        Me.rb_p5_MaggioreDi125.TabIndex = 4
        Me.rb_p5_MaggioreDi125.TabStop = True
        Me.rb_p5_MaggioreDi125.Text = "> 125 l/min  [0]"
        Me.rb_p5_MaggioreDi125.UseVisualStyleBackColor = True
        Me.gb_p5.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_p5_Nessuna, Me.rb_p5_MinoreDi10, Me.rb_p5_Tra10E25, Me.rb_p5_Tra25E125, Me.rb_p5_MaggioreDi125})
        Me.gb_p5.Location = New System.Drawing.Point(8, 568)
        Me.gb_p5.Name = "gb_p5"
        Me.gb_p5.Size = New System.Drawing.Size(700, 124)
        Me.gb_p5.TabStop = False
        Me.gb_p5.Text = "A5 - Venute d'acqua (per 10 m di galleria)"
        Me.rb_p6i_MoltoFavorevole.AutoSize = True
        Me.rb_p6i_MoltoFavorevole.Location = New System.Drawing.Point(10, 18)
        Me.rb_p6i_MoltoFavorevole.Name = "rb_p6i_MoltoFavorevole"
        Me.rb_p6i_MoltoFavorevole.TabIndex = 0
        Me.rb_p6i_MoltoFavorevole.TabStop = True
        Me.rb_p6i_MoltoFavorevole.Text = "molto favorevole"
        Me.rb_p6i_MoltoFavorevole.UseVisualStyleBackColor = True
        Me.rb_p6i_Favorevole.AutoSize = True
        Me.rb_p6i_Favorevole.Location = New System.Drawing.Point(10, 38)
        Me.rb_p6i_Favorevole.Name = "rb_p6i_Favorevole"
        Me.rb_p6i_Favorevole.TabIndex = 1
        Me.rb_p6i_Favorevole.TabStop = True
        Me.rb_p6i_Favorevole.Text = "favorevole"
        Me.rb_p6i_Favorevole.UseVisualStyleBackColor = True
        Me.rb_p6i_Mediocre.AutoSize = True
        Me.rb_p6i_Mediocre.Location = New System.Drawing.Point(10, 58)
        Me.rb_p6i_Mediocre.Name = "rb_p6i_Mediocre"
        Me.rb_p6i_Mediocre.TabIndex = 2
        Me.rb_p6i_Mediocre.TabStop = True
        Me.rb_p6i_Mediocre.Text = "mediocre"
        Me.rb_p6i_Mediocre.UseVisualStyleBackColor = True
        Me.rb_p6i_Sfavorevole.AutoSize = True
        Me.rb_p6i_Sfavorevole.Location = New System.Drawing.Point(10, 78)
        Me.rb_p6i_Sfavorevole.Name = "rb_p6i_Sfavorevole"
        Me.rb_p6i_Sfavorevole.TabIndex = 3
        Me.rb_p6i_Sfavorevole.TabStop = True
        Me.rb_p6i_Sfavorevole.Text = "sfavorevole"
        Me.rb_p6i_Sfavorevole.UseVisualStyleBackColor = True
        Me.rb_p6i_MoltoSfavorevole.AutoSize = True
        Me.rb_p6i_MoltoSfavorevole.Location = New System.Drawing.Point(10, 98)
        Me.rb_p6i_MoltoSfavorevole.Name = "rb_p6i_MoltoSfavorevole"
        Me.rb_p6i_MoltoSfavorevole.TabIndex = 4
        Me.rb_p6i_MoltoSfavorevole.TabStop = True
        Me.rb_p6i_MoltoSfavorevole.Text = "molto sfavorevole"
        Me.rb_p6i_MoltoSfavorevole.UseVisualStyleBackColor = True
        Me.gb_p6i.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_p6i_MoltoFavorevole, Me.rb_p6i_Favorevole, Me.rb_p6i_Mediocre, Me.rb_p6i_Sfavorevole, Me.rb_p6i_MoltoSfavorevole})
        Me.gb_p6i.Location = New System.Drawing.Point(8, 698)
        Me.gb_p6i.Name = "gb_p6i"
        Me.gb_p6i.Size = New System.Drawing.Size(700, 124)
        Me.gb_p6i.TabStop = False
        Me.gb_p6i.Text = "B - Orientamento delle discontinuità"
        Me.rb_p6o_Gallerie.AutoSize = True
        Me.rb_p6o_Gallerie.Location = New System.Drawing.Point(10, 18)
        Me.rb_p6o_Gallerie.Name = "rb_p6o_Gallerie"
        Me.rb_p6o_Gallerie.TabIndex = 0
        Me.rb_p6o_Gallerie.TabStop = True
        Me.rb_p6o_Gallerie.Text = "gallerie"
        Me.rb_p6o_Gallerie.UseVisualStyleBackColor = True
        Me.rb_p6o_Fondazioni.AutoSize = True
        Me.rb_p6o_Fondazioni.Location = New System.Drawing.Point(10, 38)
        Me.rb_p6o_Fondazioni.Name = "rb_p6o_Fondazioni"
        Me.rb_p6o_Fondazioni.TabIndex = 1
        Me.rb_p6o_Fondazioni.TabStop = True
        Me.rb_p6o_Fondazioni.Text = "fondazioni"
        Me.rb_p6o_Fondazioni.UseVisualStyleBackColor = True
        Me.rb_p6o_Pendii.AutoSize = True
        Me.rb_p6o_Pendii.Location = New System.Drawing.Point(10, 58)
        Me.rb_p6o_Pendii.Name = "rb_p6o_Pendii"
        Me.rb_p6o_Pendii.TabIndex = 2
        Me.rb_p6o_Pendii.TabStop = True
        Me.rb_p6o_Pendii.Text = "pendii"
        Me.rb_p6o_Pendii.UseVisualStyleBackColor = True
        Me.gb_p6o.Controls.AddRange(New System.Windows.Forms.Control() {Me.rb_p6o_Gallerie, Me.rb_p6o_Fondazioni, Me.rb_p6o_Pendii})
        Me.gb_p6o.Location = New System.Drawing.Point(8, 828)
        Me.gb_p6o.Name = "gb_p6o"
        Me.gb_p6o.Size = New System.Drawing.Size(700, 84)
        Me.gb_p6o.TabStop = False
        Me.gb_p6o.Text = "B - Tipo di opera"
        '
        'p_scelte
        '
        Me.p_scelte.AutoScroll = True
        Me.p_scelte.Controls.AddRange(New System.Windows.Forms.Control() {Me.gb_p1, Me.gb_p2, Me.gb_p3, Me.gb_p4, Me.gb_p5, Me.gb_p6i, Me.gb_p6o})
        Me.p_scelte.Location = New System.Drawing.Point(0, 0)
        Me.p_scelte.Name = "p_scelte"
        Me.p_scelte.Size = New System.Drawing.Size(740, 520)
        Me.p_scelte.TabIndex = 0
        '
        'lb_risultato
        '
        Me.lb_risultato.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lb_risultato.Location = New System.Drawing.Point(8, 528)
        Me.lb_risultato.Name = "lb_risultato"
        Me.lb_risultato.Size = New System.Drawing.Size(400, 29)
        Me.lb_risultato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bt_calcola
        '
        Me.bt_calcola.Location = New System.Drawing.Point(416, 528)
        Me.bt_calcola.Name = "bt_calcola"
        Me.bt_calcola.Size = New System.Drawing.Size(100, 29)
        Me.bt_calcola.TabIndex = 1
        Me.bt_calcola.Text = "Calcola RMR"
        Me.bt_calcola.UseVisualStyleBackColor = True
        '
        'bt_azzera
        '
        Me.bt_azzera.Location = New System.Drawing.Point(522, 528)
        Me.bt_azzera.Name = "bt_azzera"
        Me.bt_azzera.Size = New System.Drawing.Size(100, 29)
        Me.bt_azzera.TabIndex = 2
        Me.bt_azzera.Text = "Azzera"
        Me.bt_azzera.UseVisualStyleBackColor = True
        '
        'bt_annulla
        '
        Me.bt_annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bt_annulla.Location = New System.Drawing.Point(628, 528)
        Me.bt_annulla.Name = "bt_annulla"
        Me.bt_annulla.Size = New System.Drawing.Size(100, 29)
        Me.bt_annulla.TabIndex = 3
        Me.bt_annulla.Text = "Annulla"
        Me.bt_annulla.UseVisualStyleBackColor = True
        '
        'Form3
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.bt_annulla
        Me.ClientSize = New System.Drawing.Size(740, 565)
        Me.Controls.Add(Me.p_scelte)
        Me.Controls.Add(Me.lb_risultato)
        Me.Controls.Add(Me.bt_calcola)
        Me.Controls.Add(Me.bt_azzera)
        Me.Controls.Add(Me.bt_annulla)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Classificazione di Bieniawski (1976) - RMR"
        Me.ResumeLayout(False)

    End Sub

End Class
