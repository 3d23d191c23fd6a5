Imports Xunit

Public Class SezioniTests

    <Fact>
    Public Sub SezioneRettangolare_AreaEInerzie()
        Dim ds As New sezioni_database
        Dim r As Integer
        se3_inserisciSezioneStandard(ds, "RETTANGOLARE", r, 30, 50)
        Assert.Equal(1, r)
        ' For 30 x 50: A = 1500, Jz = 30·50³/12 = 312500, and Jy = 50·30³/12 = 112500.
        Assert.Equal(1500.0, ds.seS_Acls, 6)
        Assert.Equal(30.0 * 50.0 ^ 3 / 12, ds.seS_jzgcls, 6)
        Assert.Equal(50.0 * 30.0 ^ 3 / 12, ds.seS_jygcls, 6)
    End Sub

    <Fact>
    Public Sub SezioneCircolare_ArchiSpezzatiVersoLEsterno()
        Dim ds As New sezioni_database
        Dim r As Integer
        ' A diameter of 40 gives a radius of 20, so the exact circle area is π·400 ≈ 1256.6; the
        ' test allows down to 1% less.
        se3_inserisciSezioneStandard(ds, "CIRCOLARE", r, 40)
        Assert.Equal(1, r)
        ' The quarter arcs become chords of at most 2 cm, so the area falls just short of the circle.
        Assert.InRange(ds.seS_Acls, Math.PI * 400 * 0.99, Math.PI * 400)
        Assert.InRange(ds.seS_jzgcls, Math.PI * 40.0 ^ 4 / 64 * 0.98, Math.PI * 40.0 ^ 4 / 64)
        Assert.Equal(20.0, ds.seS_ymax, 6)
        ' The bounds of the arcs themselves give the full diameter.
        Assert.Equal(40.0, ds.dimen_(0), 6)
    End Sub

    <Fact>
    Public Sub SezioneRidottaDelCopriferro()
        Dim ds As New sezioni_database, ridotta As New sezioni_database
        Dim r As Integer
        se3_inserisciSezioneStandard(ds, "RETTANGOLARE", r, 30, 50)
        ' A cover of 3 is removed on every side, giving 24 x 44 = 1056 and ymax = 50 / 2 - 3 = 22.
        ' The limits are computed on the reduced section before its values are read.
        se3_sezione_ridotta(ds, ridotta, 3)
        se3_sezione_limiti(ridotta, r, 0)
        Assert.Equal(1, r)
        Assert.Equal(24.0 * 44.0, ridotta.seS_Acls, 6)
        Assert.Equal(22.0, ridotta.seS_ymax, 6)
    End Sub

End Class
