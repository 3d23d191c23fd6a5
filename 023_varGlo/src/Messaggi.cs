namespace MideVan03
{
	/// <summary>Kind of a message shown to the user.</summary>
	public enum TipoMessaggio
	{
		Informazione,
		Esclamazione,
		Errore
	}

	/// <summary>Receives the messages of the licence check; the program that calls it shows them.</summary>
	public interface IMessaggi
	{
		void Messaggio(string testo, string titolo, TipoMessaggio tipo);
	}
}
