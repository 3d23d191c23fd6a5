''' <summary>
''' Colonna di pannelli (di solito CtrPanTendina): li dispone uno sotto l'altro nell'ordine in
''' cui sono stati aggiunti, larghi quanto la colonna; quando uno si chiude o si apre gli altri
''' si spostano.
''' </summary>
Public Class CtrPanColonna
    Inherits FlowLayoutPanel

    Public Sub New()
        Me.FlowDirection = FlowDirection.TopDown
        Me.WrapContents = False
    End Sub

    Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
        For Each c As Control In Me.Controls
            Dim w As Integer = Me.ClientSize.Width - c.Margin.Horizontal
            If w > 0 AndAlso c.Width <> w Then c.Width = w
        Next
        MyBase.OnLayout(levent)
    End Sub

End Class
