Partial Class Elabora
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents c_ok As System.Windows.Forms.Button
    Friend WithEvents c_barra As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents c_listamsg As System.Windows.Forms.ListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Elabora))
        Me.c_ok = New System.Windows.Forms.Button()
        Me.c_barra = New System.Windows.Forms.ProgressBar()
        Me.c_listamsg = New System.Windows.Forms.ListBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'c_ok
        '
        Me.c_ok.Enabled = False
        Me.c_ok.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.c_ok.Image = CType(resources.GetObject("c_ok.Image"), System.Drawing.Image)
        Me.c_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_ok.Location = New System.Drawing.Point(211, 272)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(80, 26)
        Me.c_ok.TabIndex = 0
        Me.c_ok.Text = "    OK"
        '
        'c_barra
        '
        Me.c_barra.Location = New System.Drawing.Point(24, 235)
        Me.c_barra.Name = "c_barra"
        Me.c_barra.Size = New System.Drawing.Size(465, 28)
        Me.c_barra.TabIndex = 1
        '
        'c_listamsg
        '
        Me.c_listamsg.Location = New System.Drawing.Point(24, 26)
        Me.c_listamsg.Name = "c_listamsg"
        Me.c_listamsg.Size = New System.Drawing.Size(465, 199)
        Me.c_listamsg.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Elabora
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(515, 323)
        Me.Controls.Add(Me.c_listamsg)
        Me.Controls.Add(Me.c_barra)
        Me.Controls.Add(Me.c_ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Elabora"
        Me.ShowInTaskbar = False
        Me.Text = "Elabora"
        Me.ResumeLayout(False)

    End Sub

End Class
