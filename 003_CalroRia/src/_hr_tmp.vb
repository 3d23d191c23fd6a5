Public Class Form1 : Inherits Form : End Class
Public Class Form3 : Inherits Form : End Class
Public Class Form5 : Inherits Form : End Class
Public Class Form7 : Inherits Form : End Class
Public Class classif_JeK : Inherits Form : End Class
Public Class EsTestMarkland : Inherits Form : End Class
Public Class Cuneo3D : Inherits Form
 Public Sub RidisegnaTutto(a As Boolean, b As Boolean) : End Sub
 Public Function VolumeCuneo() As Double : End Function
End Class
Partial Class Form4
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
End Class
