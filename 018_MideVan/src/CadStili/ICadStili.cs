/*
 * Declares the style-collection contract for eight style kinds: tratto, retino, testo, quota,
 * quota connessa, vettore, scala graduata and immagine. For each kind it has methods to activate,
 * test, add, delete and rename, with selection by index or by name. The nested delegates and
 * argument classes give each notification the style kind and index involved. The interface itself
 * declares no events; an implementer pairs the delegates with its own events.
 */
using System;

namespace MideVan
{
	// interfaccia per la classe ICadStili
	public interface ICadStili
	{

		// // EVENTI

		public delegate void StileModificatoEventHandler(object sender, StileModificatoEventArgs e);
		/// <summary>
		/// Each handler shape takes the sender and an argument object. The reset handler uses plain
		/// EventArgs, since it refers to no single style.
		/// </summary>
		public delegate void StileEliminatoEventHandler(object sender, StileEliminatoEventArgs e);
		public delegate void StileAggiuntoEventHandler(object sender, StileAggiuntoEventArgs e);
		public delegate void StiliResettatiEventHandler(object sender, EventArgs e);

		/// <summary>
		/// The three argument classes have the same form: kind and index, fixed at construction.
		/// Their constructors are internal, so only this assembly can create them.
		/// </summary>
		public class StileModificatoEventArgs : EventArgs
		{
			private CadStile.TipologiaStile m_ts;
			private int m_ind;
			/// <summary>
			/// The index is stored as given, with no range check.
			/// </summary>
			internal StileModificatoEventArgs(CadStile.TipologiaStile ts, int ind)
			{
				m_ts = ts;
				m_ind = ind;
			}
			public int Indice
			{
				get { return m_ind; }
			}
			public CadStile.TipologiaStile Tipologia
			{
				get { return m_ts; }
			}
		}
		/// <summary>
		/// The deletion argument carries the kind and index passed when it is built.
		/// </summary>
		public class StileEliminatoEventArgs : EventArgs
		{
			private CadStile.TipologiaStile m_ts;
			private int m_ind;
			internal StileEliminatoEventArgs(CadStile.TipologiaStile ts, int ind)
			{
				m_ts = ts;
				m_ind = ind;
			}
			public int Indice
			{
				get { return m_ind; }
			}
			public CadStile.TipologiaStile Tipologia
			{
				get { return m_ts; }
			}
		}
		/// <summary>
		/// The addition argument carries the kind and index passed when it is built.
		/// </summary>
		public class StileAggiuntoEventArgs : EventArgs
		{
			private CadStile.TipologiaStile m_ts;
			private int m_ind;
			internal StileAggiuntoEventArgs(CadStile.TipologiaStile ts, int ind)
			{
				m_ts = ts;
				m_ind = ind;
			}
			public int Indice
			{
				get { return m_ind; }
			}
			public CadStile.TipologiaStile Tipologia
			{
				get { return m_ts; }
			}
		}


		// // COMANDI

		// attiva gli stili dato l'indice
		void AttivaStileTratto(int ind);
		/// <summary>
		/// Activation by index exists for every kind, matching the name-based overloads below.
		/// </summary>
		void AttivaStileRetino(int ind);
		void AttivaStileTesto(int ind);
		void AttivaStileQuota(int ind);
		void AttivaStileQuotaConnessa(int ind);
		void AttivaStileVettore(int ind);
		void AttivaStileScalaGraduata(int ind);
		void AttivaStileImmagine(int ind);

		// attiva gli stili dato il nome
		void AttivaStileTratto(string nome);
		/// <summary>
		/// Activation by name parallels activation by index; each kind has both overloads.
		/// </summary>
		void AttivaStileRetino(string nome);
		void AttivaStileTesto(string nome);
		void AttivaStileQuota(string nome);
		void AttivaStileQuotaConnessa(string nome);
		void AttivaStileVettore(string nome);
		void AttivaStileScalaGraduata(string nome);
		void AttivaStileImmagine(string nome);

		// restituisce true se è contenuto uno stile con il rispettivo nome
		bool ContieneStileTratto(string nome);
		/// <summary>
		/// Each test takes only a name; there is no index-based form.
		/// </summary>
		bool ContieneStileRetino(string nome);
		bool ContieneStileTesto(string nome);
		bool ContieneStileQuota(string nome);
		bool ContieneStileQuotaConnessa(string nome);
		bool ContieneStileVettore(string nome);
		bool ContieneStileScalaGraduata(string nome);
		bool ContieneStileImmagine(string nome);

		// aggiunge stili di default
		CadStileTratto AggiungiStileTratto(float sp, bool attiva);
		/// <summary>
		/// Each Aggiungi pair differs only by the leading name parameter. Every method returns the
		/// created style of its concrete type, and attiva asks for it to be made active too.
		/// </summary>
		CadStileTratto AggiungiStileTratto(string nome, float sp, bool attiva);
		CadStileRetino AggiungiStileRetino(bool attiva);
		CadStileRetino AggiungiStileRetino(string nome, bool attiva);
		/// <summary>
		/// The text-based kinds take alt and nf; retino takes no sizing values, and immagine takes
		/// the db flag instead.
		/// </summary>
		CadStileTesto AggiungiStileTesto(float alt, string nf, bool attiva);
		CadStileTesto AggiungiStileTesto(string nome, float alt, string nf, bool attiva);
		CadStileQuota AggiungiStileQuota(float alt, string nf, bool attiva);
		CadStileQuota AggiungiStileQuota(string nome, float alt, string nf, bool attiva);
		CadStileQuotaConnessa AggiungiStileQuotaConnessa(float alt, string nf, bool attiva);
		CadStileQuotaConnessa AggiungiStileQuotaConnessa(string nome, float alt, string nf, bool attiva);
		CadStileVettore AggiungiStileVettore(float alt, string nf, bool attiva);
		CadStileVettore AggiungiStileVettore(string nome, float alt, string nf, bool attiva);
		CadStileScalaGraduata AggiungiStileScalaGraduata(float alt, string nf, bool attiva);
		CadStileScalaGraduata AggiungiStileScalaGraduata(string nome, float alt, string nf, bool attiva);
		CadStileImmagine AggiungiStileImmagine(bool db, bool attiva);
		CadStileImmagine AggiungiStileImmagine(string nome, bool db, bool attiva);

		// elimina intero stile dato l'indice
		bool EliminaStileTratto(int ind);
		/// <summary>
		/// Deletion returns a bool, so a caller can tell whether the call reported success.
		/// </summary>
		bool EliminaStileRetino(int ind);
		bool EliminaStileTesto(int ind);
		bool EliminaStileQuota(int ind);
		bool EliminaStileQuotaConnessa(int ind);
		bool EliminaStileVettore(int ind);
		bool EliminaStileScalaGraduata(int ind);
		bool EliminaStileImmagine(int ind);

		// elimina intero stile dato il nome
		bool EliminaStileTratto(string nome);
		/// <summary>
		/// The name-based deletion returns a bool, just like the index-based form.
		/// </summary>
		bool EliminaStileRetino(string nome);
		bool EliminaStileTesto(string nome);
		bool EliminaStileQuota(string nome);
		bool EliminaStileQuotaConnessa(string nome);
		bool EliminaStileVettore(string nome);
		bool EliminaStileScalaGraduata(string nome);
		bool EliminaStileImmagine(string nome);

		// rinomina nome di uno stile
		void RinominaStileTratto(int ind, string nome);
		/// <summary>
		/// Renaming identifies a style by index only and returns nothing.
		/// </summary>
		void RinominaStileRetino(int ind, string nome);
		void RinominaStileTesto(int ind, string nome);
		void RinominaStileQuota(int ind, string nome);
		void RinominaStileQuotaConnessa(int ind, string nome);
		void RinominaStileVettore(int ind, string nome);
		void RinominaStileScalaGraduata(int ind, string nome);
		void RinominaStileImmagine(int ind, string nome);

		// svuota la lista di stili: è sufficiente modificare le rispettive stPrTratto, stPrRetino, ecc... aggiungendo un elemento creato di default
		void Svuota();

	} // ICadStili
}
