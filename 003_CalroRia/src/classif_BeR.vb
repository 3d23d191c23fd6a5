Public Class classif_BeR

    ''' <summary>
    ''' This dialog has no controls, so only the form itself is scaled.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        '***************************************************
        ' utilizzo la procedura per lo scale fonts dpi
        '***************************************************
        MideVan.WGui.ScalaFontDpi(Me, 96)

    End Sub
   
End Class
