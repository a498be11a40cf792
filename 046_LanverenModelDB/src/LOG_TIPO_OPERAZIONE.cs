namespace Lanveren.Model.DB
{
	/// <summary>
	/// Enumeratore per il set LOG_TIPO_OPERAZIONE.
	/// </summary>
	public enum LOG_TIPO_OPERAZIONE
	{
		/// <summary>
		/// 0: Modifica.
		/// </summary>
		MODIFICA = 0,
		
		/// <summary>
		/// 1: Inserimento.
		/// </summary>
		INSERIMENTO = 1,
		
		/// <summary>
		/// 2: Modifica protocollo documento.
		/// </summary>
		MODIFICA_PROTOCOLLO_DOCUMENTO = 2,
		
		/// <summary>
		/// 3: Cancellazione.
		/// </summary>
		CANCELLAZIONE = 3,
		
		/// <summary>
		/// 4: Modifica di uno script di integrazione.
		/// </summary>
		MODIFICA_INTEGRAZIONE_SCRIPT = 4,
		
		/// <summary>
		/// 5: Modifica di un&#39;agganciata di integrazione.
		/// </summary>
		MODIFICA_INTEGRAZIONE_AGG = 5,
		
		/// <summary>
		/// 6: Modifica di un report di integrazione.
		/// </summary>
		MODIFICA_INTEGRAZIONE_RPT = 6,
		
		/// <summary>
		/// 7: Modifica immagine di integrazione.
		/// </summary>
		MODIFICA_INTEGRAZIONE_IMG = 7,
		
		/// <summary>
		/// 8: Modifica di una store archivio, oppure di una store procedure di edizione flussi.
		/// </summary>
		MODIFICA_STORE_ARCPROC = 8,
		
		/// <summary>
		/// 9: Modifica di una store azienda.
		/// </summary>
		MODIFICA_STORE_AZIENDA = 9,
		
		/// <summary>
		/// 10: Modifica di un&#39;agganciata di integrazione incrementata automaticamente per l&#39;utilizzo di un nuovo shortcut.
		/// </summary>
		INCREMENTATO_AGG_NUMBER = 10,
		
		/// <summary>
		/// 11: Modifica Integrazione BUS.
		/// </summary>
		INTEGRAZIONE_BUS = 11,

		/// <summary>
		/// 12: Inizio o fine di un'elaborazione (aggiornamento delle integrazioni).
		/// </summary>
		LOG_INIZIO = 12,
	}
}
