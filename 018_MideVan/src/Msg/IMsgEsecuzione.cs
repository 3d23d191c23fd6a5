namespace MideVan
{
    /// <summary>
    /// Insieme dei ricevitori che un'elaborazione usa per comunicare con il programma:
    /// errori, messaggi, dialoghi, messaggio finale e avanzamento.
    /// </summary>
    public interface IMsgEsecuzione
    {
        IErrAscoltatore ErrAscoltatore { get; }
        IErrAscoltatoreEsteso ErrAscoltatoreEsteso { get; }
        IMsgAscoltatore MsgAscoltatore { get; }
        IMsgDialogo MsgDialogo { get; }
        IMsgUltimazione MsgUltimazione { get; }
        IMsgAvanzamento MsgAvanzamento { get; }
    }
}
