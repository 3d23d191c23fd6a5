Partial Class CadutaMassi
    Inherits System.Windows.Forms.Form

End Class
