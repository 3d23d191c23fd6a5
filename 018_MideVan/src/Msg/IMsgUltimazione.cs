namespace MideVan
{
    /// <summary>
    /// Ricevitore del messaggio finale di un'elaborazione (vedi Msg.PattumieraUltimazione).
    /// </summary>
    public interface IMsgUltimazione
    {
    }
}
