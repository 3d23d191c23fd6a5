Partial Class RiepilogoCpt
    Inherits System.Windows.Forms.Form

End Class
