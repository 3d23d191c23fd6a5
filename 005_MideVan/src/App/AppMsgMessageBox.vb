''' <summary>
''' Mostra i messaggi che riceve in una finestra di messaggio: quelli dei programmi
''' (IMsgAscoltatore) e quelli della verifica della chiave (MideVan03.IMessaggi).
''' </summary>
Public Class AppMsgMessageBox
    Inherits System.ComponentModel.Component
    Implements IMsgAscoltatore, MideVan03.IMessaggi

    ''' <summary>
    ''' The plain constructor is used when the component is created without a container.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The component is added to the container so that it is disposed together with the container's
    ''' other components; a Nothing container fails on the Add call.
    ''' </summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New()
        container.Add(Me)
    End Sub

    ''' <summary>
    ''' This overload passes an empty title, so Mostra falls back to the running program's title.
    ''' </summary>
    Private Sub Messaggio(ByVal testo As String, ByVal tipo As Msg.TipoMessaggio) Implements IMsgAscoltatore.Messaggio
        Mostra(testo, String.Empty, Icona(tipo))
    End Sub

    Private Sub MessaggioTitolo(ByVal testo As String, ByVal titolo As String, Optional ByVal tipo As Msg.TipoMessaggio = Msg.TipoMessaggio.Info) Implements IMsgAscoltatore.Messaggio
        Mostra(testo, titolo, Icona(tipo))
    End Sub

    ''' <summary>
    ''' Errore maps to the error icon and Esclamazione to the exclamation icon; any other kind shows
    ''' the information icon.
    ''' </summary>
    Private Sub MessaggioChiave(ByVal testo As String, ByVal titolo As String, ByVal tipo As MideVan03.TipoMessaggio) Implements MideVan03.IMessaggi.Messaggio
        Select Case tipo
            Case MideVan03.TipoMessaggio.Errore
                Mostra(testo, titolo, MessageBoxIcon.Error)
            Case MideVan03.TipoMessaggio.Esclamazione
                Mostra(testo, titolo, MessageBoxIcon.Exclamation)
            Case Else
                Mostra(testo, titolo, MessageBoxIcon.Information)
        End Select
    End Sub

    ''' <summary>
    ''' Attenzione and Avviso both map to the warning icon; any kind not listed here shows the
    ''' information icon.
    ''' </summary>
    Private Shared Function Icona(ByVal tipo As Msg.TipoMessaggio) As MessageBoxIcon
        Select Case tipo
            Case Msg.TipoMessaggio.Errore
                Return MessageBoxIcon.Error
            Case Msg.TipoMessaggio.Attenzione, Msg.TipoMessaggio.Avviso
                Return MessageBoxIcon.Warning
            Case Else
                Return MessageBoxIcon.Information
        End Select
    End Function

    ' Senza titolo vale quello del programma in esecuzione.
    Private Shared Sub Mostra(ByVal testo As String, ByVal titolo As String, ByVal icona As MessageBoxIcon)
        ' A null or empty title is replaced before the box is shown, so every message box has a
        ' caption.
        If String.IsNullOrEmpty(titolo) Then titolo = MideVan03.Direttori.titoloprog
        MessageBox.Show(testo, titolo, MessageBoxButtons.OK, icona)
    End Sub

End Class
