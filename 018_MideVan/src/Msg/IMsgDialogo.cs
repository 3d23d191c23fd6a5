namespace MideVan
{
    /// <summary>
    /// Ricevitore dei dialoghi con l'utente durante un'elaborazione (vedi Msg.PattumieraDialogo).
    /// </summary>
    public interface IMsgDialogo
    {
    }
}
