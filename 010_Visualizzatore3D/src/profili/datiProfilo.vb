' Holds a profile's name, dimensions and section properties in public fields, with routines to
' clear the dimensions or rescale lengths.
Namespace profili
Friend Class datiProfilo
    Public Nome As String
    Public h, b, a, e, ex, ey, R, r1, Area, Iz, Iy, It As Double
    Public Tw As String

    ''' <summary>
    ''' Leaves Nome, Area, Iz, Iy and It unchanged.
    ''' </summary>
    Public Sub AnnullaCarattProfilo()
        'Caratteristiche del profilo
        b = 0
        h = 0
        a = 0
        e = 0
        ex = 0
        ey = 0
        R = 0
        r1 = 0
        Tw = ""
    End Sub

    ''' <summary>
    ''' Scales only the lengths, so a factor of 10 turns h = 20 into 200, while Area, Iz, Iy and It
    ''' stay the same.
    ''' </summary>
    Public Sub Convertiunita(ByVal moltiplcatorelunghezze As Double)

        h = h * moltiplcatorelunghezze
        b = b * moltiplcatorelunghezze
        e = e * moltiplcatorelunghezze
        a = a * moltiplcatorelunghezze
        R = R * moltiplcatorelunghezze
        r1 = r1 * moltiplcatorelunghezze
        ex = ex * moltiplcatorelunghezze
        ey = ey * moltiplcatorelunghezze
        Area = Area * 1
        Iz = Iz * 1
        Iy = Iy * 1
        It = It * 1
    End Sub


End Class
End Namespace
