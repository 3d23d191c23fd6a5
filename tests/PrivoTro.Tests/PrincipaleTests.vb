Imports PrivoTro
Imports Xunit

Public Class PrincipaleTests

    <Fact>
    Public Sub SceltaPrinera_MostraAnteprimaConPuntoESpazio()
        Using f As New Principale()
            f.Show()
            ' Checking c_rb1 must fill c_num_sde with a dot and c_num_src with a space, and
            ' c_num_ant then shows the sample value written with them.
            f.c_rb1.Checked = True
            Assert.Equal(".", f.c_num_sde.Text)
            Assert.Equal(" ", f.c_num_src.Text)
            Assert.Equal("1 508 000.73", f.c_num_ant.Text)
            Assert.True(f.c_imp.Enabled)
            ' Switching to c_rb2 leaves c_num_sde enabled and empty.
            f.c_rb2.Checked = True
            Assert.True(f.c_num_sde.Enabled)
            Assert.Equal("", f.c_num_sde.Text)
        End Using
    End Sub

End Class
