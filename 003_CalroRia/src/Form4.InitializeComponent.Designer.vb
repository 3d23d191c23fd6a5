<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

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

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.cb_rqd = New System.Windows.Forms.CheckBox()
        Me.cb_jn = New System.Windows.Forms.CheckBox()
        Me.cb_jr = New System.Windows.Forms.CheckBox()
        Me.cb_ja = New System.Windows.Forms.CheckBox()
        Me.cb_jw = New System.Windows.Forms.CheckBox()
        Me.cb_sfr = New System.Windows.Forms.CheckBox()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton21 = New System.Windows.Forms.RadioButton()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.RadioButton19 = New System.Windows.Forms.RadioButton()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton29 = New System.Windows.Forms.RadioButton()
        Me.RadioButton28 = New System.Windows.Forms.RadioButton()
        Me.RadioButton32 = New System.Windows.Forms.RadioButton()
        Me.RadioButton31 = New System.Windows.Forms.RadioButton()
        Me.RadioButton30 = New System.Windows.Forms.RadioButton()
        Me.RadioButton27 = New System.Windows.Forms.RadioButton()
        Me.RadioButton26 = New System.Windows.Forms.RadioButton()
        Me.RadioButton34 = New System.Windows.Forms.RadioButton()
        Me.RadioButton33 = New System.Windows.Forms.RadioButton()
        Me.RadioButton25 = New System.Windows.Forms.RadioButton()
        Me.RadioButton24 = New System.Windows.Forms.RadioButton()
        Me.RadioButton42 = New System.Windows.Forms.RadioButton()
        Me.RadioButton35 = New System.Windows.Forms.RadioButton()
        Me.RadioButton23 = New System.Windows.Forms.RadioButton()
        Me.RadioButton47 = New System.Windows.Forms.RadioButton()
        Me.RadioButton46 = New System.Windows.Forms.RadioButton()
        Me.RadioButton45 = New System.Windows.Forms.RadioButton()
        Me.RadioButton44 = New System.Windows.Forms.RadioButton()
        Me.RadioButton43 = New System.Windows.Forms.RadioButton()
        Me.RadioButton48 = New System.Windows.Forms.RadioButton()
        Me.RadioButton53 = New System.Windows.Forms.RadioButton()
        Me.RadioButton52 = New System.Windows.Forms.RadioButton()
        Me.RadioButton51 = New System.Windows.Forms.RadioButton()
        Me.RadioButton50 = New System.Windows.Forms.RadioButton()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage1: RQD
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "RQD [%] ="
        Me.TextBox3.Location = New System.Drawing.Point(120, 17)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(80, 20)
        Me.TextBox3.TabIndex = 0
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Jv [giunti/m³] ="
        Me.TextBox1.Location = New System.Drawing.Point(120, 53)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.TabIndex = 1
        Me.Button3.Location = New System.Drawing.Point(210, 51)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(160, 24)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "RQD da Jv (115 - 3.3 Jv)"
        Me.Button3.UseVisualStyleBackColor = True
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox3, Me.Label2, Me.TextBox1, Me.Button3})
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Text = "RQD"
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(12, 14)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.TabIndex = 0
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "massivo, pochi giunti"
        Me.RadioButton17.UseVisualStyleBackColor = True
        Me.Label65.Location = New System.Drawing.Point(600, 16)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(60, 16)
        Me.Label65.Text = "0.75"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(12, 38)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.TabIndex = 1
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Text = "una famiglia"
        Me.RadioButton16.UseVisualStyleBackColor = True
        Me.Label68.Location = New System.Drawing.Point(600, 40)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(60, 16)
        Me.Label68.Text = "2"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(12, 62)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.TabIndex = 2
        Me.RadioButton15.TabStop = True
        Me.RadioButton15.Text = "una famiglia più random"
        Me.RadioButton15.UseVisualStyleBackColor = True
        Me.Label69.Location = New System.Drawing.Point(600, 64)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(60, 16)
        Me.Label69.Text = "3"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(12, 86)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.TabIndex = 3
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "due famiglie"
        Me.RadioButton9.UseVisualStyleBackColor = True
        Me.Label70.Location = New System.Drawing.Point(600, 88)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(60, 16)
        Me.Label70.Text = "4"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(12, 110)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 4
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "due famiglie più random"
        Me.RadioButton8.UseVisualStyleBackColor = True
        Me.Label73.Location = New System.Drawing.Point(600, 112)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(60, 16)
        Me.Label73.Text = "6"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(12, 134)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "tre famiglie"
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.Label90.Location = New System.Drawing.Point(600, 136)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(60, 16)
        Me.Label90.Text = "9"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(12, 158)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 6
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "tre famiglie più random"
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.Label91.Location = New System.Drawing.Point(600, 160)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(60, 16)
        Me.Label91.Text = "12"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(12, 182)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 7
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "tre o più famiglie, random"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.Label92.Location = New System.Drawing.Point(600, 184)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(60, 16)
        Me.Label92.Text = "15"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, 206)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 8
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "roccia molto frantumata"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.Label93.Location = New System.Drawing.Point(600, 208)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(60, 16)
        Me.Label93.Text = "20"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton17, Me.Label65, Me.RadioButton16, Me.Label68, Me.RadioButton15, Me.Label69, Me.RadioButton9, Me.Label70, Me.RadioButton8, Me.Label73, Me.RadioButton4, Me.Label90, Me.RadioButton3, Me.Label91, Me.RadioButton2, Me.Label92, Me.RadioButton1, Me.Label93})
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Text = "Jn - numero di famiglie"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(12, 14)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.TabIndex = 0
        Me.RadioButton21.TabStop = True
        Me.RadioButton21.Text = "giunti discontinui"
        Me.RadioButton21.UseVisualStyleBackColor = True
        Me.Label89.Location = New System.Drawing.Point(600, 16)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(60, 16)
        Me.Label89.Text = "4"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(12, 38)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.TabIndex = 1
        Me.RadioButton20.TabStop = True
        Me.RadioButton20.Text = "scabri o irregolari, ondulati"
        Me.RadioButton20.UseVisualStyleBackColor = True
        Me.Label96.Location = New System.Drawing.Point(600, 40)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(60, 16)
        Me.Label96.Text = "3"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Location = New System.Drawing.Point(12, 62)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.TabIndex = 2
        Me.RadioButton19.TabStop = True
        Me.RadioButton19.Text = "lisci, ondulati"
        Me.RadioButton19.UseVisualStyleBackColor = True
        Me.Label97.Location = New System.Drawing.Point(600, 64)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(60, 16)
        Me.Label97.Text = "2"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(12, 86)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.TabIndex = 3
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Text = "levigati (SLK), ondulati"
        Me.RadioButton18.UseVisualStyleBackColor = True
        Me.Label106.Location = New System.Drawing.Point(600, 88)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(60, 16)
        Me.Label106.Text = "1.5"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(12, 110)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 4
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "scabri o irregolari, piani"
        Me.RadioButton7.UseVisualStyleBackColor = True
        Me.Label107.Location = New System.Drawing.Point(600, 112)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(60, 16)
        Me.Label107.Text = "1.5"
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(12, 134)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 5
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "lisci, piani"
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.Label66.Location = New System.Drawing.Point(600, 136)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(60, 16)
        Me.Label66.Text = "1"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(12, 158)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 6
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "glavigati (SLK), piani"
        Me.RadioButton5.UseVisualStyleBackColor = True
        Me.Label94.Location = New System.Drawing.Point(600, 160)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(60, 16)
        Me.Label94.Text = "0.5"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton29.AutoSize = True
        Me.RadioButton29.Location = New System.Drawing.Point(12, 182)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.TabIndex = 7
        Me.RadioButton29.TabStop = True
        Me.RadioButton29.Text = "zone con presenza di materiali argillosi"
        Me.RadioButton29.UseVisualStyleBackColor = True
        Me.Label79.Location = New System.Drawing.Point(600, 184)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(60, 16)
        Me.Label79.Text = "1"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton28.AutoSize = True
        Me.RadioButton28.Location = New System.Drawing.Point(12, 206)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.TabIndex = 8
        Me.RadioButton28.TabStop = True
        Me.RadioButton28.Text = "zona di roccia fratturata, assimilabile a ghiaia più sabbia"
        Me.RadioButton28.UseVisualStyleBackColor = True
        Me.Label98.Location = New System.Drawing.Point(600, 208)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(60, 16)
        Me.Label98.Text = "1"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton21, Me.Label89, Me.RadioButton20, Me.Label96, Me.RadioButton19, Me.Label97, Me.RadioButton18, Me.Label106, Me.RadioButton7, Me.Label107, Me.RadioButton6, Me.Label66, Me.RadioButton5, Me.Label94, Me.RadioButton29, Me.Label79, Me.RadioButton28, Me.Label98})
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Text = "Jr - rugosità"
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.RadioButton32.AutoSize = True
        Me.RadioButton32.Location = New System.Drawing.Point(12, 14)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.TabIndex = 0
        Me.RadioButton32.TabStop = True
        Me.RadioButton32.Text = "riempimento impermeabile, non rammollente, cementante, resistente"
        Me.RadioButton32.UseVisualStyleBackColor = True
        Me.Label108.Location = New System.Drawing.Point(600, 16)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(60, 16)
        Me.Label108.Text = "0.75"
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton31.AutoSize = True
        Me.RadioButton31.Location = New System.Drawing.Point(12, 38)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.TabIndex = 1
        Me.RadioButton31.TabStop = True
        Me.RadioButton31.Text = "pareti non alterate, presente alterazione in tracce"
        Me.RadioButton31.UseVisualStyleBackColor = True
        Me.Label109.Location = New System.Drawing.Point(600, 40)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(60, 16)
        Me.Label109.Text = "1"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton30.AutoSize = True
        Me.RadioButton30.Location = New System.Drawing.Point(12, 62)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.TabIndex = 2
        Me.RadioButton30.TabStop = True
        Me.RadioButton30.Text = "lembi debolmente alterati,patine sui lembi stessi con minerali non rammollenti"
        Me.RadioButton30.UseVisualStyleBackColor = True
        Me.Label111.Location = New System.Drawing.Point(600, 64)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(60, 16)
        Me.Label111.Text = "2"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton27.AutoSize = True
        Me.RadioButton27.Location = New System.Drawing.Point(12, 86)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.TabIndex = 3
        Me.RadioButton27.TabStop = True
        Me.RadioButton27.Text = "patina siltosa - sabbioso limosa, non rammollente"
        Me.RadioButton27.UseVisualStyleBackColor = True
        Me.Label112.Location = New System.Drawing.Point(600, 88)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(60, 16)
        Me.Label112.Text = "3"
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton26.AutoSize = True
        Me.RadioButton26.Location = New System.Drawing.Point(12, 110)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.TabIndex = 4
        Me.RadioButton26.TabStop = True
        Me.RadioButton26.Text = "patine con poca argilla o simili (argille debolmente espansive)"
        Me.RadioButton26.UseVisualStyleBackColor = True
        Me.Label113.Location = New System.Drawing.Point(600, 112)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(60, 16)
        Me.Label113.Text = "4"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton34.AutoSize = True
        Me.RadioButton34.Location = New System.Drawing.Point(12, 134)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.TabIndex = 5
        Me.RadioButton34.TabStop = True
        Me.RadioButton34.Text = "particelle di sabbia, roccia frantumata ma in assenza di argilla"
        Me.RadioButton34.UseVisualStyleBackColor = True
        Me.Label114.Location = New System.Drawing.Point(600, 136)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(60, 16)
        Me.Label114.Text = "4"
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton33.AutoSize = True
        Me.RadioButton33.Location = New System.Drawing.Point(12, 158)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.TabIndex = 6
        Me.RadioButton33.TabStop = True
        Me.RadioButton33.Text = "riempimenti argillosi, fortemente sovraconsolidati"
        Me.RadioButton33.UseVisualStyleBackColor = True
        Me.Label115.Location = New System.Drawing.Point(600, 160)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(60, 16)
        Me.Label115.Text = "6"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.Location = New System.Drawing.Point(12, 182)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.TabIndex = 7
        Me.RadioButton25.TabStop = True
        Me.RadioButton25.Text = "riempimenti argillosi, mediamente o debolmente sovraconsolidati"
        Me.RadioButton25.UseVisualStyleBackColor = True
        Me.Label116.Location = New System.Drawing.Point(600, 184)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(60, 16)
        Me.Label116.Text = "8"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.Location = New System.Drawing.Point(12, 206)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.TabIndex = 8
        Me.RadioButton24.TabStop = True
        Me.RadioButton24.Text = "riempimenti con argilla rigonfiante"
        Me.RadioButton24.UseVisualStyleBackColor = True
        Me.Label117.Location = New System.Drawing.Point(600, 208)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(60, 16)
        Me.Label117.Text = "10"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton42.AutoSize = True
        Me.RadioButton42.Location = New System.Drawing.Point(12, 230)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.TabIndex = 9
        Me.RadioButton42.TabStop = True
        Me.RadioButton42.Text = "zone di roccia fratturata e argilla"
        Me.RadioButton42.UseVisualStyleBackColor = True
        Me.Label119.Location = New System.Drawing.Point(600, 232)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(60, 16)
        Me.Label119.Text = "9"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton35.AutoSize = True
        Me.RadioButton35.Location = New System.Drawing.Point(12, 254)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.TabIndex = 10
        Me.RadioButton35.TabStop = True
        Me.RadioButton35.Text = "zone di argilla siltosa o sabbiosa con piccole % di argilla rammollente"
        Me.RadioButton35.UseVisualStyleBackColor = True
        Me.Label95.Location = New System.Drawing.Point(600, 256)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(60, 16)
        Me.Label95.Text = "5"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton23.AutoSize = True
        Me.RadioButton23.Location = New System.Drawing.Point(12, 278)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.TabIndex = 11
        Me.RadioButton23.TabStop = True
        Me.RadioButton23.Text = "zone prevalentemente in argilla"
        Me.RadioButton23.UseVisualStyleBackColor = True
        Me.Label118.Location = New System.Drawing.Point(600, 280)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(60, 16)
        Me.Label118.Text = "15"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TabPage4.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton32, Me.Label108, Me.RadioButton31, Me.Label109, Me.RadioButton30, Me.Label111, Me.RadioButton27, Me.Label112, Me.RadioButton26, Me.Label113, Me.RadioButton34, Me.Label114, Me.RadioButton33, Me.Label115, Me.RadioButton25, Me.Label116, Me.RadioButton24, Me.Label117, Me.RadioButton42, Me.Label119, Me.RadioButton35, Me.Label95, Me.RadioButton23, Me.Label118})
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Text = "Ja - alterazione"
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.RadioButton47.AutoSize = True
        Me.RadioButton47.Location = New System.Drawing.Point(12, 14)
        Me.RadioButton47.Name = "RadioButton47"
        Me.RadioButton47.TabIndex = 0
        Me.RadioButton47.TabStop = True
        Me.RadioButton47.Text = "scavo in assenza di acqua o venute ridotte, 5 l/min localizzate"
        Me.RadioButton47.UseVisualStyleBackColor = True
        Me.Label120.Location = New System.Drawing.Point(600, 16)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(60, 16)
        Me.Label120.Text = "1"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton46.AutoSize = True
        Me.RadioButton46.Location = New System.Drawing.Point(12, 38)
        Me.RadioButton46.Name = "RadioButton46"
        Me.RadioButton46.TabIndex = 1
        Me.RadioButton46.TabStop = True
        Me.RadioButton46.Text = "venute d'acqua medie o pressione occasionale nei giunti con dilavamento del materiale di riempimento"
        Me.RadioButton46.UseVisualStyleBackColor = True
        Me.Label123.Location = New System.Drawing.Point(600, 40)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(60, 16)
        Me.Label123.Text = "0.66"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton45.AutoSize = True
        Me.RadioButton45.Location = New System.Drawing.Point(12, 62)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.TabIndex = 2
        Me.RadioButton45.TabStop = True
        Me.RadioButton45.Text = "venute d'acqua notevoli o pressione elevata in giunti senza riempimenti"
        Me.RadioButton45.UseVisualStyleBackColor = True
        Me.Label124.Location = New System.Drawing.Point(600, 64)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(60, 16)
        Me.Label124.Text = "0.5"
        Me.Label124.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton44.AutoSize = True
        Me.RadioButton44.Location = New System.Drawing.Point(12, 86)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.TabIndex = 3
        Me.RadioButton44.TabStop = True
        Me.RadioButton44.Text = "venute d'acqua notevoli o pressione elevata, dilavamento del materiale di riempimento"
        Me.RadioButton44.UseVisualStyleBackColor = True
        Me.Label125.Location = New System.Drawing.Point(600, 88)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(60, 16)
        Me.Label125.Text = "0.33"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton43.AutoSize = True
        Me.RadioButton43.Location = New System.Drawing.Point(12, 110)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.TabIndex = 4
        Me.RadioButton43.TabStop = True
        Me.RadioButton43.Text = "venute d'acqua eccezzionali o pressione d'acqua che decresce col tempo"
        Me.RadioButton43.UseVisualStyleBackColor = True
        Me.Label126.Location = New System.Drawing.Point(600, 112)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(60, 16)
        Me.Label126.Text = "1.5"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton48.AutoSize = True
        Me.RadioButton48.Location = New System.Drawing.Point(12, 134)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.TabIndex = 5
        Me.RadioButton48.TabStop = True
        Me.RadioButton48.Text = "venute d'acqua eccezzionali o pressione d'acqua che non tende a decrescere nel tempo"
        Me.RadioButton48.UseVisualStyleBackColor = True
        Me.Label128.Location = New System.Drawing.Point(600, 136)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(60, 16)
        Me.Label128.Text = "0.55"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TabPage5.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton47, Me.Label120, Me.RadioButton46, Me.Label123, Me.RadioButton45, Me.Label124, Me.RadioButton44, Me.Label125, Me.RadioButton43, Me.Label126, Me.RadioButton48, Me.Label128})
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Text = "Jw - acqua nei giunti"
        Me.TabPage5.UseVisualStyleBackColor = True
        Me.RadioButton53.AutoSize = True
        Me.RadioButton53.Location = New System.Drawing.Point(12, 14)
        Me.RadioButton53.Name = "RadioButton53"
        Me.RadioButton53.TabIndex = 0
        Me.RadioButton53.TabStop = True
        Me.RadioButton53.Text = "roccia sciolta con fratture riempite di argille"
        Me.RadioButton53.UseVisualStyleBackColor = True
        Me.Label129.Location = New System.Drawing.Point(600, 16)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(60, 16)
        Me.Label129.Text = "10"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton52.AutoSize = True
        Me.RadioButton52.Location = New System.Drawing.Point(12, 38)
        Me.RadioButton52.Name = "RadioButton52"
        Me.RadioButton52.TabIndex = 1
        Me.RadioButton52.TabStop = True
        Me.RadioButton52.Text = "roccia sciolta con fratture aperte"
        Me.RadioButton52.UseVisualStyleBackColor = True
        Me.Label130.Location = New System.Drawing.Point(600, 40)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(60, 16)
        Me.Label130.Text = "5"
        Me.Label130.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton51.AutoSize = True
        Me.RadioButton51.Location = New System.Drawing.Point(12, 62)
        Me.RadioButton51.Name = "RadioButton51"
        Me.RadioButton51.TabIndex = 2
        Me.RadioButton51.TabStop = True
        Me.RadioButton51.Text = "condizione di bassa copertura (< 50 m) con argille nelle fratture"
        Me.RadioButton51.UseVisualStyleBackColor = True
        Me.Label131.Location = New System.Drawing.Point(600, 64)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(60, 16)
        Me.Label131.Text = "2.5"
        Me.Label131.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton50.AutoSize = True
        Me.RadioButton50.Location = New System.Drawing.Point(12, 86)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.TabIndex = 3
        Me.RadioButton50.TabStop = True
        Me.RadioButton50.Text = "roccia con fratture serrate e condizioni medie di carico litostatico"
        Me.RadioButton50.UseVisualStyleBackColor = True
        Me.Label133.Location = New System.Drawing.Point(600, 88)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(60, 16)
        Me.Label133.Text = "1"
        Me.Label133.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TabPage6.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton53, Me.Label129, Me.RadioButton52, Me.Label130, Me.RadioButton51, Me.Label131, Me.RadioButton50, Me.Label133})
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Text = "SRF - stato tensionale"
        Me.TabPage6.UseVisualStyleBackColor = True
        Me.cb_rqd.AutoSize = True
        Me.cb_rqd.Location = New System.Drawing.Point(12, 368)
        Me.cb_rqd.Name = "cb_rqd"
        Me.cb_rqd.Text = "RQD"
        Me.cb_rqd.UseVisualStyleBackColor = True
        Me.cb_jn.AutoSize = True
        Me.cb_jn.Location = New System.Drawing.Point(72, 368)
        Me.cb_jn.Name = "cb_jn"
        Me.cb_jn.Text = "Jn"
        Me.cb_jn.UseVisualStyleBackColor = True
        Me.cb_jr.AutoSize = True
        Me.cb_jr.Location = New System.Drawing.Point(132, 368)
        Me.cb_jr.Name = "cb_jr"
        Me.cb_jr.Text = "Jr"
        Me.cb_jr.UseVisualStyleBackColor = True
        Me.cb_ja.AutoSize = True
        Me.cb_ja.Location = New System.Drawing.Point(192, 368)
        Me.cb_ja.Name = "cb_ja"
        Me.cb_ja.Text = "Ja"
        Me.cb_ja.UseVisualStyleBackColor = True
        Me.cb_jw.AutoSize = True
        Me.cb_jw.Location = New System.Drawing.Point(252, 368)
        Me.cb_jw.Name = "cb_jw"
        Me.cb_jw.Text = "Jw"
        Me.cb_jw.UseVisualStyleBackColor = True
        Me.cb_sfr.AutoSize = True
        Me.cb_sfr.Location = New System.Drawing.Point(312, 368)
        Me.cb_sfr.Name = "cb_sfr"
        Me.cb_sfr.Text = "SRF"
        Me.cb_sfr.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.TabPage5, Me.TabPage6})
        Me.TabControl1.Location = New System.Drawing.Point(8, 36)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(690, 326)
        Me.TabControl1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Q = (RQD / Jn) · (Jr / Ja) · (Jw / SRF)"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(382, 396)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 29)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Calcola Q"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(490, 396)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 29)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "Azzera"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(598, 396)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 29)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Annulla"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Form4
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(706, 434)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.TabControl1, Me.cb_rqd, Me.cb_jn, Me.cb_jr, Me.cb_ja, Me.cb_jw, Me.cb_sfr, Me.Button1, Me.Button4, Me.Button2})
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Classificazione di Barton - Q"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
