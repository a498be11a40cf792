/*
 * Maps the Parametri table onto one entity class. Each instance holds one row in nullable fields,
 * with "NN_" accessors that turn null into 0 and a constructor that fills in defaults. Rows come
 * in through GetByReaderRow (called by GetByDataReader), through the XML path of
 * GetBySerialization, or through Parametri_Query; the first two mark what they return as not new.
 * Writes go through AddParameters, which binds every column. Verifica checks string lengths before
 * an insert or update, and Save picks insert or update from IsNew. The static getters read the
 * first row that Parametri_Query returns and fall back to a fixed value when there is none.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// The table is used as a single-row settings store. Every static getter below reads index 0
    /// and ignores any further rows, and both Set methods update without a WHERE clause.
    /// SqlDataReaderHasColumn is called without a receiver and is not declared here, so it comes
    /// from EntityGeneric or one of its bases.
    /// </summary>
    public class Parametri : EntityGeneric {
		#region Public Static Method
		// funzione che restituisce i parametri per l'invio email
		public static bool GetParametriEmailSend(ref string _SmtpHost, ref string _SmtpEmailFrom, ref string _SmtpUserName, ref string _SmtpPasswordCrypt, ref string _SmtpPorta, ref string Errore)
		{
			// Each ref argument is overwritten only when the first row holds a non-null value for
			// it, so callers should pre-load the defaults they want. With no rows at all, every
			// argument keeps its incoming value. The stored SmtpPassword goes into
			// _SmtpPasswordCrypt exactly as read, with no transformation in this method.
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				if (_collPar[0].SmtpHost != null)
				{
					_SmtpHost = _collPar[0].SmtpHost;
				}
				if (_collPar[0].SmtpEmailFrom != null)
				{
					_SmtpEmailFrom = _collPar[0].SmtpEmailFrom;
				}
				if (_collPar[0].SmtpPassword != null)
				{
					_SmtpPasswordCrypt = _collPar[0].SmtpPassword;

				}
				if (_collPar[0].SmtpPorta != null)
				{
					_SmtpPorta = _collPar[0].SmtpPorta;
				}
				if (_collPar[0].SmtpUserName != null)
				{
					_SmtpUserName = _collPar[0].SmtpUserName;
				}
			}

			// The result is true on every path and Errore is never written, so the return value
			// cannot signal a missing row. Any exception from the query is not caught here and
			// propagates to the caller instead.
			return true;
		}



		// funzione che restituisce abilitazione sicurezza_abilitata
		public static bool GetSicurezzaAbilitata()
		{
			// Starts as false, so an empty table and a null column both mean disabled.
			bool _PAT_SICUREZZA_ABILITATA = false;
			
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// The comparison is exact and case-sensitive. "S" turns the flag on, while "s",
				// "Y" or "S " all leave it false. With a null value the null test short-circuits,
				// which gives the same false result as the equality would.
				if (_collPar[0].SicurezzaAbilitata != null && _collPar[0].SicurezzaAbilitata == "S")
				{
					_PAT_SICUREZZA_ABILITATA = true;
				}
			}
			
			return _PAT_SICUREZZA_ABILITATA;
		}

		// funzione che restituisce il pat_utente_sicurezza
		public static string GetSicurezzaUtente()
		{
			// The fallback is an empty string, not null, so callers can use the result without a
			// null check. An empty table and a null column give the same answer.
			string _PAT_UTENTE_SICUREZZA = "";
			
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				if (_collPar[0].SicurezzaUtente != null)
				{
					_PAT_UTENTE_SICUREZZA = _collPar[0].SicurezzaUtente;
				}
			}

			return _PAT_UTENTE_SICUREZZA;
		}

		// funzione che restituisce il pat_password_sicurezza
		public static string GetSicurezzaPassword()
		{
			// The value is returned exactly as stored in SicurezzaPassword; no decoding or
			// transformation happens in this getter.
			string _PAT_PASSWORD_SICUREZZA = "";
			
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				if (_collPar[0].SicurezzaPassword != null)
				{
					_PAT_PASSWORD_SICUREZZA = _collPar[0].SicurezzaPassword;
				}
			}

			return _PAT_PASSWORD_SICUREZZA;
		}

		// funzione che restituisce il pat_dominio_sicurezza
		public static string GetSicurezzaDominio()
		{
			// Callers cannot tell an unset domain from one stored as an empty string, since both
			// come back as "".
			string _PAT_DOMINIO_SICUREZZA = "";
			
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				if (_collPar[0].SicurezzaDominio != null)
				{
					_PAT_DOMINIO_SICUREZZA = _collPar[0].SicurezzaDominio;
				}
			}

			return _PAT_DOMINIO_SICUREZZA;
		}

		// funzione che restituisce il parametro MantieniNomeFileOriginaleInRevisione
		public static string GetMantieniNomeFileOriginaleInRevisione()
		{
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// Unlike the Sicurezza getters, there is no null check here. A null column value
				// is returned as null, while an empty table returns "", so callers may see either.
				return _collPar[0].MantieniNomeFileOriginaleInRevisione;
			}
			
			return "";
		}



		public static int? GetTopGriglia()
		{
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// The nullable is returned as is. A null TopGriglia on the first row gives null,
				// but an empty table gives 0, so a caller that only tests HasValue will read an
				// empty table as a configured value of 0.
				return _collPar[0].TopGriglia;
			}

			return 0;
		}

		// funzione che restituisce la categoria delle fatture passive
		public static int GetidCategoriaFePassive()
		{
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			// Both conditions are needed. The Count test avoids indexing an empty collection, and
			// HasValue prevents .Value from throwing InvalidOperationException on a null id.
			// Either case returns 0.
			if (_collPar.Count > 0 && _collPar[0].idCategoriaFePassive.HasValue)
			{
				return _collPar[0].idCategoriaFePassive.Value;
			}

			return 0;
		}

		// funzione che restituisce la categoria delle notifiche passive
		public static int GetidCategoriaNotifichePassive()
		{
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			// Same guard as GetidCategoriaFePassive. 0 therefore doubles as "not configured", and
			// a stored category id of 0 cannot be told apart from a missing one.
			if (_collPar.Count > 0 && _collPar[0].idCategoriaNotifichePassive.HasValue)
			{
				return _collPar[0].idCategoriaNotifichePassive.Value;
			}

			return 0;
		}

		// funzione che restituisce il percorso base dei file indicizzati
		public static string GetPathBaseFileIndicizzati()
		{
			// Starts as null rather than "", so an empty table yields null.
			string _PATH_BASE = null;

			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// The stored path goes through ClsFunzioni.DequalifyPath, and its result is
				// returned unchanged.
				_PATH_BASE = ClsFunzioni.DequalifyPath(_collPar[0].PathBaseFileIndicizzati);
			}

			return _PATH_BASE;
		}



		// funzione che restituisce il numero massimo di file indicizzati per cartella
		public static int? GetMaxFileIndicizzatiSuCartella()
		{
			int? _MaxFileIndicizzatiSuCartella = null;

			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// The nullable is copied as is, so null means either no row or a null column.
				// NN_MaxFileIndicizzatiSuCartella is the accessor that turns null into 0.
				_MaxFileIndicizzatiSuCartella = _collPar[0].MaxFileIndicizzatiSuCartella;
			}

			return _MaxFileIndicizzatiSuCartella;
		}



		// funzione che restituisce il parametro ComprimiFileInArchiviazione
		public static string GetComprimiFileInArchiviazione()
		{
			string _ComprimiFileInArchiviazione = null;

			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// Returns the raw one-character flag. The constructor default is "N", but this
				// getter applies no default of its own, so an empty table yields null.
				_ComprimiFileInArchiviazione = _collPar[0].ComprimiFileInArchiviazione;
			}

			return _ComprimiFileInArchiviazione;
		}


		// funzione che restituisce la soglia di compressione
		public static int? GetSogliaCompressione()
		{
			int? _SogliaCompressione = null;

			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// The value is passed through as stored, with no unit conversion in this method. A
				// freshly constructed object holds 10240.
				_SogliaCompressione = _collPar[0].SogliaCompressione;
			}

			return _SogliaCompressione;
		}


		// funzione che restituisce il parametro MessaggioCompressioneNonRiuscita
		public static string GetMessaggioCompressioneNonRiuscita()
		{
			string _MessaggioCompressioneNonRiuscita = null;

			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// Same pattern as the other string getters: null for an empty table or a null
				// column, otherwise the stored text.
				_MessaggioCompressioneNonRiuscita = _collPar[0].MessaggioCompressioneNonRiuscita;
			}

			return _MessaggioCompressioneNonRiuscita;
		}


		// funzione che restituisce il parametro ValidazioneUtentiBusiness
		public static string GetValidazioneUtentiBusiness()
		{
			string _ValidazioneUtentiBusiness = null;

			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// Returns the one-character flag as stored; null when the table is empty.
				_ValidazioneUtentiBusiness = _collPar[0].ValidazioneUtentiBusiness;
			}

			return _ValidazioneUtentiBusiness;
		}


		// funzione che restituisce la versione corrente minima necessaria x risalire alle versioni da aggiornare.
		public static Parametri GetParametriAggiornamento()
		{
			// Reads the table directly with SELECT * instead of through Parametri_Query, and
			// copies only Versione from the first row into a new object. Every other property
			// keeps its constructor default and IsNew stays true, so calling Save on the result
			// takes the insert path.
			DataTable dt = TnetSql.ExecuteReader(new SqlCommand("select * from Parametri"));
			Parametri _res = null;
			// The dt null test covers ExecuteReader returning no table. With no rows the method
			// returns null rather than an empty object. A NULL Versione reaches Convert.ToDecimal
			// as DBNull, which throws InvalidCastException.
			if (dt != null && dt.Rows.Count > 0) {
				_res = new Parametri();
				_res.Versione = Convert.ToDecimal(dt.Rows[0]["Versione"]);
			}
			return _res;
		}


		// funzione che restituisce la versione x listener e tnet
		public static int GetVersioneComp()
		{
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// Goes through NN_VersioneComp, so a null column and an empty table both return 0.
				return _collPar[0].NN_VersioneComp;
			}

			return 0;
		}


		// funzione che restituisce la versione x il db
		public static decimal GetVersione()
		{
			Parametri_Collection _collPar = new Parametri_Query().GetCollection();
			if (_collPar.Count > 0)
			{
				// NN_Versione turns a null Versione into 0m, so callers cannot tell "no version
				// recorded" from version 0.
				return _collPar[0].NN_Versione;
			}

			return 0;
		}


		// funzione che imposta la versione x listener e tnet
		public static bool SetVersioneComp(int versione, out string errore)
		{
			// errore is cleared first, so the out value is always a defined string; it stays empty
			// on success.
			errore = string.Empty;
			try
			{
				SqlCommand _cmd = new SqlCommand();
				// The statement has no WHERE clause, so the value is written to every row of
				// Parametri. That matches how the getters treat the table as holding one settings
				// row.
				_cmd.CommandText = "UPDATE Parametri SET VersioneComp = @versione ";

				// The integer travels as a parameter, so nothing is formatted into the SQL text;
				// its SqlDbType is inferred from the int value.
				SqlParameter _param = new SqlParameter("@versione", versione);
				_cmd.Parameters.Add(_param);

				TnetSql.ExecuteNonQuery(_cmd);
				return true;
			}
			catch (Exception _e)
			{
				// The full exception text, stack trace included, is appended to errore, and the
				// method falls through to return false. Nothing is rethrown.
				errore += _e.ToString();
			}

			return false;
		}



		//CodiceChk
		public static string GetCodiceControllo()
		{
			// Reads the CodiceChk column straight into a DataTable, bypassing the entity mapping,
			// and looks at the first row only.
			DataTable _dt = TnetSql.ExecuteReader("select CodiceChk from Parametri");
			// A database NULL arrives as DBNull.Value, which is not null, so it passes this test
			// and its ToString yields "". null is returned only when the table has no rows.
			if (_dt.Rows.Count > 0 && _dt.Rows[0]["CodiceChk"] != null)
			{
				return _dt.Rows[0]["CodiceChk"].ToString();
			}
			return null;
		}



		//codicececk
		public static bool SetCodiceControllo(string codice, out string errore)
		{
			// errore starts empty and receives the exception text on failure, exactly as in
			// SetVersioneComp.
			errore = string.Empty;
			try
			{
				SqlCommand _cmd = new SqlCommand();
				// Like SetVersioneComp, the update has no WHERE clause and writes every row. No
				// length check runs here, whereas Verifica caps CodiceChk at 100 characters when a
				// whole row is saved.
				_cmd.CommandText = "update Parametri set CodiceChk = @codice ";

				SqlParameter _param = new SqlParameter("@codice", codice);
				_cmd.Parameters.Add(_param);

				TnetSql.ExecuteNonQuery(_cmd);
				return true;
			}
			catch (Exception _e)
			{
				// Failures are reported only through errore and a false return; the caller must
				// check both.
				errore += _e.ToString();
			}

			return false;
		}

		#endregion

		#region "Proprietà"
		/// <summary>
		/// _id is the key that Update and Delete match on. The constructor leaves it null while
		/// filling in most other fields.
		/// </summary>
		private int? _id;
		/// <summary>
		/// Held as decimal in the class, but bound as SqlDbType.Float by AddParameters.
		/// </summary>
		private decimal? _Versione;
		private int? _instid;
		private int? _IdRicercaEstesa;
		private string _CartellaAppoggioBackupDb;
		private string _DestinazioneBackup;
		/// <summary>
		/// Several string fields from here on, such as this one, are one-character flags. Verifica
		/// limits them to length 1, and the constructor seeds them with "S" or "N".
		/// </summary>
		private string _MessaggioAvvenutaIndicizzazione;
		private string _PathBaseFileIndicizzati;
		private string _MessaggioIndicizzazioneNonRiuscita;
		private string _Fascicoli_VisibilitaDefault;
		private int? _MaxFileIndicizzatiSuCartella;
		private string _ComprimiFileInArchiviazione;
		private int? _SogliaCompressione;
		private string _MessaggioCompressioneNonRiuscita;
		private string _FiltroAutomaticoInRicercaInCategoria;
		private string _RicercaAutomaticamenteFascicoli;
		private string _ValidazioneUtentiBusiness;
		private string _CartellaAggiornamenti;
		private string _AggiornamentiAutomatici;
		private int? _TopGriglia;
		private string _SmtpHost;
		private string _SmtpPassword;
		private string _SmtpUserName;
		private string _SmtpPorta;
		private int? _CancellaRevisioni;
		private int? _CancellaRevisioniBatch;
		private string _BloccaModificheRevisioni;
		private string _SmtpEmailFrom;
		private string _CodGruppoRicerca;
		private string _VisualizzaTutteCategorieInRicerca;
		private string _ChiudiFormRicerca;
		private string _ControllaValidazioneXml;
		private string _AbilitaModicheStatoFE;
		private int? _NumeroGiorniRecuperoEmail;
		private int? _idCategoriaNotifiche;
		private int? _idCategorieAllegati;
		private string _CodGruppoSuperWF;
		private string _AbilitaActiveDirectory;
		private string _urlWsDocEasy;
		private string _AggiornaStatoDocEasyAutomatico;
		private string _MantieniNomeFileOriginaleInRevisione;
		private string _SicurezzaUtente;
		private string _SicurezzaPassword;
		private string _SicurezzaDominio;
		/// <summary>
		/// One-character flag; GetSicurezzaAbilitata treats only "S" as enabled.
		/// </summary>
		private string _SicurezzaAbilitata;
		private string _AbilitaCreazioneAnteprime;
		private string _CodGruppoProtocollo;
		private string _ProduttoSoftware;
		private string _NomeSoftware;
		private string _AbilitaCheckInOut;
		private string _AbilitaCheckInOutFileGrafici;
		private string _AbilitaCheckInOutMantieniTipoFile;
		private string _CodiceChk;
		private int? _ConveritaSicurezza;
		private int? _ConveritaSMTP;
		private int? _idCategoriaManuale;
		private int? _idCategoriaFePassive;
		private string _urlWsDocEasyApi;
		private int? _NumeroGiorniRecuperoEmailFePassive;
		private int? _VersioneComp;
		private int? _idCategoriaNotifichePassive;
		private int? _VersioneCompDb;
		private string _urlWsArancia;
		private string _AggiornaStatoAranciaAutomatico;
		/// <summary>
		/// Shared backing store for both DtUltimoPostInfo and the string-typed
		/// DtUltimoPostInfo_Str.
		/// </summary>
		private DateTime? _DtUltimoPostInfo;
		private int? _idCategorieAllegatiAutofatture;




		/// <summary>
		/// The properties are plain get/set pairs with no validation. Lengths are checked only
		/// later, by Verifica, when an insert or update command is built, so an over-long value can
		/// be assigned freely until then.
		/// </summary>
		public int? id
		{
			set
			{
				_id = value;
			}
			get
			{
				return _id;
			}
		}

		public decimal? Versione
		{
			set
			{
				_Versione = value;
			}
			get
			{
				return _Versione;
			}
		}

		public int? instid
		{
			set
			{
				_instid = value;
			}
			get
			{
				return _instid;
			}
		}

		public int? IdRicercaEstesa
		{
			set
			{
				_IdRicercaEstesa = value;
			}
			get
			{
				return _IdRicercaEstesa;
			}
		}

		public string CartellaAppoggioBackupDb
		{
			set
			{
				_CartellaAppoggioBackupDb = value;
			}
			get
			{
				return _CartellaAppoggioBackupDb;
			}
		}

		public string DestinazioneBackup
		{
			set
			{
				_DestinazioneBackup = value;
			}
			get
			{
				return _DestinazioneBackup;
			}
		}

		public string MessaggioAvvenutaIndicizzazione
		{
			set
			{
				_MessaggioAvvenutaIndicizzazione = value;
			}
			get
			{
				return _MessaggioAvvenutaIndicizzazione;
			}
		}

		public string PathBaseFileIndicizzati
		{
			set
			{
				_PathBaseFileIndicizzati = value;
			}
			get
			{
				return _PathBaseFileIndicizzati;
			}
		}

		public string MessaggioIndicizzazioneNonRiuscita
		{
			set
			{
				_MessaggioIndicizzazioneNonRiuscita = value;
			}
			get
			{
				return _MessaggioIndicizzazioneNonRiuscita;
			}
		}

		public string Fascicoli_VisibilitaDefault
		{
			set
			{
				_Fascicoli_VisibilitaDefault = value;
			}
			get
			{
				return _Fascicoli_VisibilitaDefault;
			}
		}

		public int? MaxFileIndicizzatiSuCartella
		{
			set
			{
				_MaxFileIndicizzatiSuCartella = value;
			}
			get
			{
				return _MaxFileIndicizzatiSuCartella;
			}
		}

		public string ComprimiFileInArchiviazione
		{
			set
			{
				_ComprimiFileInArchiviazione = value;
			}
			get
			{
				return _ComprimiFileInArchiviazione;
			}
		}

		public int? SogliaCompressione
		{
			set
			{
				_SogliaCompressione = value;
			}
			get
			{
				return _SogliaCompressione;
			}
		}

		public string MessaggioCompressioneNonRiuscita
		{
			set
			{
				_MessaggioCompressioneNonRiuscita = value;
			}
			get
			{
				return _MessaggioCompressioneNonRiuscita;
			}
		}

		public string FiltroAutomaticoInRicercaInCategoria
		{
			set
			{
				_FiltroAutomaticoInRicercaInCategoria = value;
			}
			get
			{
				return _FiltroAutomaticoInRicercaInCategoria;
			}
		}

		public string RicercaAutomaticamenteFascicoli
		{
			set
			{
				_RicercaAutomaticamenteFascicoli = value;
			}
			get
			{
				return _RicercaAutomaticamenteFascicoli;
			}
		}

		public string ValidazioneUtentiBusiness
		{
			set
			{
				_ValidazioneUtentiBusiness = value;
			}
			get
			{
				return _ValidazioneUtentiBusiness;
			}
		}

		public string CartellaAggiornamenti
		{
			set
			{
				_CartellaAggiornamenti = value;
			}
			get
			{
				return _CartellaAggiornamenti;
			}
		}

		public string AggiornamentiAutomatici
		{
			set
			{
				_AggiornamentiAutomatici = value;
			}
			get
			{
				return _AggiornamentiAutomatici;
			}
		}

		public int? TopGriglia
		{
			set
			{
				_TopGriglia = value;
			}
			get
			{
				return _TopGriglia;
			}
		}

		public string SmtpHost
		{
			set
			{
				_SmtpHost = value;
			}
			get
			{
				return _SmtpHost;
			}
		}

		/// <summary>
		/// Holds the value as stored. Neither this property nor AddParameters transforms it, and
		/// GetParametriEmailSend hands it back through _SmtpPasswordCrypt.
		/// </summary>
		public string SmtpPassword
		{
			set
			{
				_SmtpPassword = value;
			}
			get
			{
				return _SmtpPassword;
			}
		}

		public string SmtpUserName
		{
			set
			{
				_SmtpUserName = value;
			}
			get
			{
				return _SmtpUserName;
			}
		}

		/// <summary>
		/// The port is stored as text (NVarChar, up to 255 characters), not as a number, so any
		/// parsing is left to whoever reads it.
		/// </summary>
		public string SmtpPorta
		{
			set
			{
				_SmtpPorta = value;
			}
			get
			{
				return _SmtpPorta;
			}
		}

		public int? CancellaRevisioni
		{
			set
			{
				_CancellaRevisioni = value;
			}
			get
			{
				return _CancellaRevisioni;
			}
		}

		public int? CancellaRevisioniBatch
		{
			set
			{
				_CancellaRevisioniBatch = value;
			}
			get
			{
				return _CancellaRevisioniBatch;
			}
		}

		public string BloccaModificheRevisioni
		{
			set
			{
				_BloccaModificheRevisioni = value;
			}
			get
			{
				return _BloccaModificheRevisioni;
			}
		}

		public string SmtpEmailFrom
		{
			set
			{
				_SmtpEmailFrom = value;
			}
			get
			{
				return _SmtpEmailFrom;
			}
		}

		public string CodGruppoRicerca
		{
			set
			{
				_CodGruppoRicerca = value;
			}
			get
			{
				return _CodGruppoRicerca;
			}
		}

		public string VisualizzaTutteCategorieInRicerca
		{
			set
			{
				_VisualizzaTutteCategorieInRicerca = value;
			}
			get
			{
				return _VisualizzaTutteCategorieInRicerca;
			}
		}

		public string ChiudiFormRicerca
		{
			set
			{
				_ChiudiFormRicerca = value;
			}
			get
			{
				return _ChiudiFormRicerca;
			}
		}

		public string ControllaValidazioneXml
		{
			set
			{
				_ControllaValidazioneXml = value;
			}
			get
			{
				return _ControllaValidazioneXml;
			}
		}

		public string AbilitaModicheStatoFE
		{
			set
			{
				_AbilitaModicheStatoFE = value;
			}
			get
			{
				return _AbilitaModicheStatoFE;
			}
		}

		public int? NumeroGiorniRecuperoEmail
		{
			set
			{
				_NumeroGiorniRecuperoEmail = value;
			}
			get
			{
				return _NumeroGiorniRecuperoEmail;
			}
		}

		public int? idCategoriaNotifiche
		{
			set
			{
				_idCategoriaNotifiche = value;
			}
			get
			{
				return _idCategoriaNotifiche;
			}
		}

		public int? idCategorieAllegati
		{
			set
			{
				_idCategorieAllegati = value;
			}
			get
			{
				return _idCategorieAllegati;
			}
		}

		public string CodGruppoSuperWF
		{
			set
			{
				_CodGruppoSuperWF = value;
			}
			get
			{
				return _CodGruppoSuperWF;
			}
		}

		public string AbilitaActiveDirectory
		{
			set
			{
				_AbilitaActiveDirectory = value;
			}
			get
			{
				return _AbilitaActiveDirectory;
			}
		}

		public string urlWsDocEasy
		{
			set
			{
				_urlWsDocEasy = value;
			}
			get
			{
				return _urlWsDocEasy;
			}
		}

		public string AggiornaStatoDocEasyAutomatico
		{
			set
			{
				_AggiornaStatoDocEasyAutomatico = value;
			}
			get
			{
				return _AggiornaStatoDocEasyAutomatico;
			}
		}

		public string MantieniNomeFileOriginaleInRevisione
		{
			set
			{
				_MantieniNomeFileOriginaleInRevisione = value;
			}
			get
			{
				return _MantieniNomeFileOriginaleInRevisione;
			}
		}

		public string SicurezzaUtente
		{
			set
			{
				_SicurezzaUtente = value;
			}
			get
			{
				return _SicurezzaUtente;
			}
		}

		public string SicurezzaPassword
		{
			set
			{
				_SicurezzaPassword = value;
			}
			get
			{
				return _SicurezzaPassword;
			}
		}

		public string SicurezzaDominio
		{
			set
			{
				_SicurezzaDominio = value;
			}
			get
			{
				return _SicurezzaDominio;
			}
		}

		/// <summary>
		/// Kept as a string; only the exact value "S" enables it in GetSicurezzaAbilitata, and
		/// Verifica rejects anything longer than one character.
		/// </summary>
		public string SicurezzaAbilitata
		{
			set
			{
				_SicurezzaAbilitata = value;
			}
			get
			{
				return _SicurezzaAbilitata;
			}
		}

		public string AbilitaCreazioneAnteprime
		{
			set
			{
				_AbilitaCreazioneAnteprime = value;
			}
			get
			{
				return _AbilitaCreazioneAnteprime;
			}
		}

		public string CodGruppoProtocollo
		{
			set
			{
				_CodGruppoProtocollo = value;
			}
			get
			{
				return _CodGruppoProtocollo;
			}
		}

		public string ProduttoSoftware
		{
			set
			{
				_ProduttoSoftware = value;
			}
			get
			{
				return _ProduttoSoftware;
			}
		}

		public string NomeSoftware
		{
			set
			{
				_NomeSoftware = value;
			}
			get
			{
				return _NomeSoftware;
			}
		}

		public string AbilitaCheckInOut
		{
			set
			{
				_AbilitaCheckInOut = value;
			}
			get
			{
				return _AbilitaCheckInOut;
			}
		}

		public string AbilitaCheckInOutFileGrafici
		{
			set
			{
				_AbilitaCheckInOutFileGrafici = value;
			}
			get
			{
				return _AbilitaCheckInOutFileGrafici;
			}
		}

		public string AbilitaCheckInOutMantieniTipoFile
		{
			set
			{
				_AbilitaCheckInOutMantieniTipoFile = value;
			}
			get
			{
				return _AbilitaCheckInOutMantieniTipoFile;
			}
		}

		/// <summary>
		/// The column behind this property is also read and written directly by GetCodiceControllo
		/// and SetCodiceControllo, which do not go through this property.
		/// </summary>
		public string CodiceChk
		{
			set
			{
				_CodiceChk = value;
			}
			get
			{
				return _CodiceChk;
			}
		}

		public int? ConveritaSicurezza
		{
			set
			{
				_ConveritaSicurezza = value;
			}
			get
			{
				return _ConveritaSicurezza;
			}
		}

		public int? ConveritaSMTP
		{
			set
			{
				_ConveritaSMTP = value;
			}
			get
			{
				return _ConveritaSMTP;
			}
		}

		public int? idCategoriaManuale
		{
			set
			{
				_idCategoriaManuale = value;
			}
			get
			{
				return _idCategoriaManuale;
			}
		}

		public int? idCategoriaFePassive
		{
			set
			{
				_idCategoriaFePassive = value;
			}
			get
			{
				return _idCategoriaFePassive;
			}
		}

		public string urlWsDocEasyApi
		{
			set
			{
				_urlWsDocEasyApi = value;
			}
			get
			{
				return _urlWsDocEasyApi;
			}
		}

		public int? NumeroGiorniRecuperoEmailFePassive
		{
			set
			{
				_NumeroGiorniRecuperoEmailFePassive = value;
			}
			get
			{
				return _NumeroGiorniRecuperoEmailFePassive;
			}
		}

		public int? VersioneComp
		{
			set
			{
				_VersioneComp = value;
			}
			get
			{
				return _VersioneComp;
			}
		}

		public int? idCategoriaNotifichePassive
		{
			set
			{
				_idCategoriaNotifichePassive = value;
			}
			get
			{
				return _idCategoriaNotifichePassive;
			}
		}

		public int? VersioneCompDb
		{
			set
			{
				_VersioneCompDb = value;
			}
			get
			{
				return _VersioneCompDb;
			}
		}

		public string urlWsArancia
		{
			set
			{
				_urlWsArancia = value;
			}
			get
			{
				return _urlWsArancia;
			}
		}

		public string AggiornaStatoAranciaAutomatico
		{
			set
			{
				_AggiornaStatoAranciaAutomatico = value;
			}
			get
			{
				return _AggiornaStatoAranciaAutomatico;
			}
		}

		public DateTime? DtUltimoPostInfo
		{
			set
			{
				_DtUltimoPostInfo = value;
			}
			get
			{
				return _DtUltimoPostInfo;
			}
		}

		/// <summary>
		/// String view over the same backing field as DtUltimoPostInfo, so setting either one
		/// changes both. The setter goes through TnetConvert.ToDatetimeOrNull and the getter
		/// through TnetConvert.ToDataString. It has no column of its own, which is why it is listed
		/// in ColumnsFix and not in Columns, and AddParameters never binds it.
		/// </summary>
		public string DtUltimoPostInfo_Str
		{
			set
			{
				_DtUltimoPostInfo = TnetConvert.ToDatetimeOrNull(value);
			}
			get
			{
				return TnetConvert.ToDataString(_DtUltimoPostInfo);
			}
		}

		public int? idCategorieAllegatiAutofatture
		{
			set
			{
				_idCategorieAllegatiAutofatture = value;
			}
			get
			{
				return _idCategorieAllegatiAutofatture;
			}
		}




		/// <summary>
		/// The nullable is boxed before conversion. A null becomes a null object, which
		/// Convert.ToInt32 turns into 0, so null and any conversion failure caught below both read
		/// as 0. For example, _id null gives 0 and _id 7 gives 7.
		/// </summary>
		public int NN_id
		{
			get
			{
				try
				{
					return Convert.ToInt32(_id);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Same folding for the decimal: null gives 0m, and 2.5 gives 2.5. GetVersione relies on
		/// this to return 0 for a missing version.
		/// </summary>
		public decimal NN_Versione
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_Versione);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_instid
		{
			get
			{
				try
				{
					return Convert.ToInt32(_instid);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_IdRicercaEstesa
		{
			get
			{
				try
				{
					return Convert.ToInt32(_IdRicercaEstesa);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Turns null into 0; a freshly constructed object returns 1000 here because of the
		/// constructor default.
		/// </summary>
		public int NN_MaxFileIndicizzatiSuCartella
		{
			get
			{
				try
				{
					return Convert.ToInt32(_MaxFileIndicizzatiSuCartella);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Turns null into 0; a new object returns the constructor default of 10240.
		/// </summary>
		public int NN_SogliaCompressione
		{
			get
			{
				try
				{
					return Convert.ToInt32(_SogliaCompressione);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// A null TopGriglia reads as 0 here while TopGriglia itself keeps null, so code using this
		/// accessor cannot tell an unset value from an explicit 0.
		/// </summary>
		public int NN_TopGriglia
		{
			get
			{
				try
				{
					return Convert.ToInt32(_TopGriglia);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Turns null into 0; the constructor seeds 1, so a new object returns 1.
		/// </summary>
		public int NN_CancellaRevisioni
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CancellaRevisioni);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_CancellaRevisioniBatch
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CancellaRevisioniBatch);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_NumeroGiorniRecuperoEmail
		{
			get
			{
				try
				{
					return Convert.ToInt32(_NumeroGiorniRecuperoEmail);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_idCategoriaNotifiche
		{
			get
			{
				try
				{
					return Convert.ToInt32(_idCategoriaNotifiche);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_idCategorieAllegati
		{
			get
			{
				try
				{
					return Convert.ToInt32(_idCategorieAllegati);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_ConveritaSicurezza
		{
			get
			{
				try
				{
					return Convert.ToInt32(_ConveritaSicurezza);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_ConveritaSMTP
		{
			get
			{
				try
				{
					return Convert.ToInt32(_ConveritaSMTP);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_idCategoriaManuale
		{
			get
			{
				try
				{
					return Convert.ToInt32(_idCategoriaManuale);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_idCategoriaFePassive
		{
			get
			{
				try
				{
					return Convert.ToInt32(_idCategoriaFePassive);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_NumeroGiorniRecuperoEmailFePassive
		{
			get
			{
				try
				{
					return Convert.ToInt32(_NumeroGiorniRecuperoEmailFePassive);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// GetVersioneComp reads through this accessor, which is how that getter turns a null
		/// column into 0.
		/// </summary>
		public int NN_VersioneComp
		{
			get
			{
				try
				{
					return Convert.ToInt32(_VersioneComp);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_idCategoriaNotifichePassive
		{
			get
			{
				try
				{
					return Convert.ToInt32(_idCategoriaNotifichePassive);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// A new object returns 0 here. GetByReaderRow skips the column when it is absent from the
		/// result, and in that case the 0 also survives loading.
		/// </summary>
		public int NN_VersioneCompDb
		{
			get
			{
				try
				{
					return Convert.ToInt32(_VersioneCompDb);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// With a null field the value is boxed to null, and Convert.ToDateTime(object) returns
		/// DateTime.MinValue for null. The 1900-01-01 value is returned only if the conversion
		/// throws.
		/// </summary>
		public DateTime NN_DtUltimoPostInfo
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DtUltimoPostInfo);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}

		public int NN_idCategorieAllegatiAutofatture
		{
			get
			{
				try
				{
					return Convert.ToInt32(_idCategorieAllegatiAutofatture);
				}
				catch
				{
					return 0;
				}
			}
		}


		/// <summary>
		/// Chooses the branch in Save and GetSaveCommand: true means insert, false means update.
		/// The constructor sets it to true, while GetByReaderRow and both GetBySerialization
		/// overloads set it to false. Nothing in this class clears it after Insert, so saving the
		/// same new instance twice takes the insert path both times.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		private bool _IsNew;
		#endregion
	
		#region "Metodi e Funzioni"


		/// <summary>
		/// Seeds defaults for a new row: numeric limits such as TopGriglia 100,
		/// MaxFileIndicizzatiSuCartella 1000 and SogliaCompressione 10240, plus the "S"/"N" flags.
		/// _id and fields such as the Smtp and Sicurezza strings stay null. GetByReaderRow starts
		/// from these values and overwrites only non-NULL columns, so a NULL in the database leaves
		/// the seeded value in place.
		/// </summary>
		public Parametri()
		{
			_IsNew = true;
			this._Versione = (decimal) 0;
			this._instid = 0;
			this._IdRicercaEstesa = 0;
			this._CartellaAppoggioBackupDb = "";
			this._DestinazioneBackup = "";
			this._MessaggioAvvenutaIndicizzazione = "S";
			this._PathBaseFileIndicizzati = "";
			this._MessaggioIndicizzazioneNonRiuscita = "S";
			this._Fascicoli_VisibilitaDefault = "S";
			this._MaxFileIndicizzatiSuCartella = 1000;
			this._ComprimiFileInArchiviazione = "N";
			this._SogliaCompressione = 10240;
			this._MessaggioCompressioneNonRiuscita = "N";
			this._FiltroAutomaticoInRicercaInCategoria = "S";
			this._RicercaAutomaticamenteFascicoli = "S";
			this._ValidazioneUtentiBusiness = "S";
			this._CartellaAggiornamenti = "";
			this._AggiornamentiAutomatici = "S";
			this._TopGriglia = 100;
			this._CancellaRevisioni = 1;
			this._BloccaModificheRevisioni = "S";
			this._AbilitaActiveDirectory = "N";
			this._AggiornaStatoDocEasyAutomatico = "S";
			this._AbilitaCheckInOut = "N";
			this._AbilitaCheckInOutFileGrafici = "N";
			this._AbilitaCheckInOutMantieniTipoFile = "N";
			this._CodiceChk = "";
			this._VersioneComp = 0;
			this._VersioneCompDb = 0;
			this._AggiornaStatoAranciaAutomatico = "S";
		}


		/// <summary>
		/// Convenience overload that wraps the text in a new SqlCommand with no parameters.
		/// </summary>
		public static List<Parametri> GetBySerialization(string sql)
		{
			return GetBySerialization(new SqlCommand(sql));
		}


		public static List<Parametri> GetBySerialization(SqlCommand cmd)
		{
			// Rewrites the caller's command in place. The query is wrapped so SQL Server returns
			// one scalar string, <ArrayOfParametri>…</ArrayOfParametri>, in which each row becomes
			// a Parametri element with one child element per column. ISNULL turns an empty result
			// into "", so the scalar is then just the root pair. The passed text must be a query
			// that FOR XML can be appended to, and the command keeps the rewritten text
			// afterwards.
			cmd.CommandText = "SELECT '<ArrayOfParametri>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('Parametri'), ELEMENTS), '') + '</ArrayOfParametri>' array";
			// The whole result set arrives as that one scalar; Convert.ToString maps a null or
			// DBNull scalar to "".
			string xml = Convert.ToString(TnetSql.ExecuteScalar(cmd));
			// ArrayOfParametri and Parametri are the root and item element names XmlSerializer
			// uses for a List<Parametri>. FOR XML … ELEMENTS writes no element at all for a NULL
			// column.
			List<Parametri> items = (List<Parametri>)TnetByteArray.StringToObject(typeof(List<Parametri>), xml);
			// Loaded rows are marked as not new, so Save and GetSaveCommand on them take the
			// update path.
			items.ForEach(item => item.IsNew = false);
			return items;
		}


		/// <summary>
		/// Convenience overload of the no-timeout variant, wrapping the text in a new parameterless
		/// SqlCommand.
		/// </summary>
		public static List<Parametri> GetBySerializationNoTimeout(string sql)
		{
			return GetBySerializationNoTimeout(new SqlCommand(sql));
		}


		public static List<Parametri> GetBySerializationNoTimeout(SqlCommand cmd)
		{
			// Identical XML wrapping; the only difference from GetBySerialization is the call to
			// ExecuteScalarNoTimeout.
			cmd.CommandText = "SELECT '<ArrayOfParametri>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('Parametri'), ELEMENTS), '') + '</ArrayOfParametri>' array";
			string xml = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
			List<Parametri> items = (List<Parametri>)TnetByteArray.StringToObject(typeof(List<Parametri>), xml);
			items.ForEach(item => item.IsNew = false);
			return items;
		}


		/// <summary>
		/// Builds one entity from the reader's current row. A DBNull column is skipped, so the
		/// constructor default survives. For example, a NULL TopGriglia yields 100, not null, while
		/// a NULL id leaves id null because the constructor sets no id.
		/// </summary>
		private static Parametri GetByReaderRow(SqlDataReader rd)
		{
			Parametri _Parametri = new Parametri();

			// These columns are read without an existence check. A result set lacking any of them
			// makes the name indexer throw IndexOutOfRangeException, which GetByDataReader rewraps
			// as a plain Exception.
			if(rd["id"] != DBNull.Value) {
				_Parametri.id = Convert.ToInt32(rd["id"]);
			}
			if(rd["Versione"] != DBNull.Value) {
				// Convert.ToDecimal accepts whatever numeric type the column returns. A double
				// from a float column therefore maps too, and float is the type AddParameters
				// binds Versione as.
				_Parametri.Versione = Convert.ToDecimal(rd["Versione"]);
			}
			if(rd["instid"] != DBNull.Value) {
				_Parametri.instid = Convert.ToInt32(rd["instid"]);
			}
			if(rd["IdRicercaEstesa"] != DBNull.Value) {
				_Parametri.IdRicercaEstesa = Convert.ToInt32(rd["IdRicercaEstesa"]);
			}
			if(rd["CartellaAppoggioBackupDb"] != DBNull.Value) {
				_Parametri.CartellaAppoggioBackupDb = Convert.ToString(rd["CartellaAppoggioBackupDb"]);
			}
			if(rd["DestinazioneBackup"] != DBNull.Value) {
				_Parametri.DestinazioneBackup = Convert.ToString(rd["DestinazioneBackup"]);
			}
			if(rd["MessaggioAvvenutaIndicizzazione"] != DBNull.Value) {
				_Parametri.MessaggioAvvenutaIndicizzazione = Convert.ToString(rd["MessaggioAvvenutaIndicizzazione"]);
			}
			if(rd["PathBaseFileIndicizzati"] != DBNull.Value) {
				_Parametri.PathBaseFileIndicizzati = Convert.ToString(rd["PathBaseFileIndicizzati"]);
			}
			if(rd["MessaggioIndicizzazioneNonRiuscita"] != DBNull.Value) {
				_Parametri.MessaggioIndicizzazioneNonRiuscita = Convert.ToString(rd["MessaggioIndicizzazioneNonRiuscita"]);
			}
			if(rd["Fascicoli_VisibilitaDefault"] != DBNull.Value) {
				_Parametri.Fascicoli_VisibilitaDefault = Convert.ToString(rd["Fascicoli_VisibilitaDefault"]);
			}
			if(rd["MaxFileIndicizzatiSuCartella"] != DBNull.Value) {
				_Parametri.MaxFileIndicizzatiSuCartella = Convert.ToInt32(rd["MaxFileIndicizzatiSuCartella"]);
			}
			if(rd["ComprimiFileInArchiviazione"] != DBNull.Value) {
				_Parametri.ComprimiFileInArchiviazione = Convert.ToString(rd["ComprimiFileInArchiviazione"]);
			}
			if(rd["SogliaCompressione"] != DBNull.Value) {
				_Parametri.SogliaCompressione = Convert.ToInt32(rd["SogliaCompressione"]);
			}
			if(rd["MessaggioCompressioneNonRiuscita"] != DBNull.Value) {
				_Parametri.MessaggioCompressioneNonRiuscita = Convert.ToString(rd["MessaggioCompressioneNonRiuscita"]);
			}
			if(rd["FiltroAutomaticoInRicercaInCategoria"] != DBNull.Value) {
				_Parametri.FiltroAutomaticoInRicercaInCategoria = Convert.ToString(rd["FiltroAutomaticoInRicercaInCategoria"]);
			}
			if(rd["RicercaAutomaticamenteFascicoli"] != DBNull.Value) {
				_Parametri.RicercaAutomaticamenteFascicoli = Convert.ToString(rd["RicercaAutomaticamenteFascicoli"]);
			}
			if(rd["ValidazioneUtentiBusiness"] != DBNull.Value) {
				_Parametri.ValidazioneUtentiBusiness = Convert.ToString(rd["ValidazioneUtentiBusiness"]);
			}
			if(rd["CartellaAggiornamenti"] != DBNull.Value) {
				_Parametri.CartellaAggiornamenti = Convert.ToString(rd["CartellaAggiornamenti"]);
			}
			if(rd["AggiornamentiAutomatici"] != DBNull.Value) {
				_Parametri.AggiornamentiAutomatici = Convert.ToString(rd["AggiornamentiAutomatici"]);
			}
			if(rd["TopGriglia"] != DBNull.Value) {
				_Parametri.TopGriglia = Convert.ToInt32(rd["TopGriglia"]);
			}
			if(rd["SmtpHost"] != DBNull.Value) {
				_Parametri.SmtpHost = Convert.ToString(rd["SmtpHost"]);
			}
			if(rd["SmtpPassword"] != DBNull.Value) {
				_Parametri.SmtpPassword = Convert.ToString(rd["SmtpPassword"]);
			}
			if(rd["SmtpUserName"] != DBNull.Value) {
				_Parametri.SmtpUserName = Convert.ToString(rd["SmtpUserName"]);
			}
			if(rd["SmtpPorta"] != DBNull.Value) {
				_Parametri.SmtpPorta = Convert.ToString(rd["SmtpPorta"]);
			}
			if(rd["CancellaRevisioni"] != DBNull.Value) {
				_Parametri.CancellaRevisioni = Convert.ToInt32(rd["CancellaRevisioni"]);
			}
			if(rd["CancellaRevisioniBatch"] != DBNull.Value) {
				_Parametri.CancellaRevisioniBatch = Convert.ToInt32(rd["CancellaRevisioniBatch"]);
			}
			if(rd["BloccaModificheRevisioni"] != DBNull.Value) {
				_Parametri.BloccaModificheRevisioni = Convert.ToString(rd["BloccaModificheRevisioni"]);
			}
			if(rd["SmtpEmailFrom"] != DBNull.Value) {
				_Parametri.SmtpEmailFrom = Convert.ToString(rd["SmtpEmailFrom"]);
			}
			if(rd["CodGruppoRicerca"] != DBNull.Value) {
				_Parametri.CodGruppoRicerca = Convert.ToString(rd["CodGruppoRicerca"]);
			}
			if(rd["VisualizzaTutteCategorieInRicerca"] != DBNull.Value) {
				_Parametri.VisualizzaTutteCategorieInRicerca = Convert.ToString(rd["VisualizzaTutteCategorieInRicerca"]);
			}
			if(rd["ChiudiFormRicerca"] != DBNull.Value) {
				_Parametri.ChiudiFormRicerca = Convert.ToString(rd["ChiudiFormRicerca"]);
			}
			if(rd["ControllaValidazioneXml"] != DBNull.Value) {
				_Parametri.ControllaValidazioneXml = Convert.ToString(rd["ControllaValidazioneXml"]);
			}
			if(rd["AbilitaModicheStatoFE"] != DBNull.Value) {
				_Parametri.AbilitaModicheStatoFE = Convert.ToString(rd["AbilitaModicheStatoFE"]);
			}
			if(rd["NumeroGiorniRecuperoEmail"] != DBNull.Value) {
				_Parametri.NumeroGiorniRecuperoEmail = Convert.ToInt32(rd["NumeroGiorniRecuperoEmail"]);
			}
			if(rd["idCategoriaNotifiche"] != DBNull.Value) {
				_Parametri.idCategoriaNotifiche = Convert.ToInt32(rd["idCategoriaNotifiche"]);
			}
			if(rd["idCategorieAllegati"] != DBNull.Value) {
				_Parametri.idCategorieAllegati = Convert.ToInt32(rd["idCategorieAllegati"]);
			}
			if(rd["CodGruppoSuperWF"] != DBNull.Value) {
				_Parametri.CodGruppoSuperWF = Convert.ToString(rd["CodGruppoSuperWF"]);
			}
			if(rd["AbilitaActiveDirectory"] != DBNull.Value) {
				_Parametri.AbilitaActiveDirectory = Convert.ToString(rd["AbilitaActiveDirectory"]);
			}
			if(rd["urlWsDocEasy"] != DBNull.Value) {
				_Parametri.urlWsDocEasy = Convert.ToString(rd["urlWsDocEasy"]);
			}
			if(rd["AggiornaStatoDocEasyAutomatico"] != DBNull.Value) {
				_Parametri.AggiornaStatoDocEasyAutomatico = Convert.ToString(rd["AggiornaStatoDocEasyAutomatico"]);
			}
			if(rd["MantieniNomeFileOriginaleInRevisione"] != DBNull.Value) {
				_Parametri.MantieniNomeFileOriginaleInRevisione = Convert.ToString(rd["MantieniNomeFileOriginaleInRevisione"]);
			}
			if(rd["SicurezzaUtente"] != DBNull.Value) {
				_Parametri.SicurezzaUtente = Convert.ToString(rd["SicurezzaUtente"]);
			}
			if(rd["SicurezzaPassword"] != DBNull.Value) {
				_Parametri.SicurezzaPassword = Convert.ToString(rd["SicurezzaPassword"]);
			}
			if(rd["SicurezzaDominio"] != DBNull.Value) {
				_Parametri.SicurezzaDominio = Convert.ToString(rd["SicurezzaDominio"]);
			}
			if(rd["SicurezzaAbilitata"] != DBNull.Value) {
				_Parametri.SicurezzaAbilitata = Convert.ToString(rd["SicurezzaAbilitata"]);
			}
			if(rd["AbilitaCreazioneAnteprime"] != DBNull.Value) {
				_Parametri.AbilitaCreazioneAnteprime = Convert.ToString(rd["AbilitaCreazioneAnteprime"]);
			}
			if(rd["CodGruppoProtocollo"] != DBNull.Value) {
				_Parametri.CodGruppoProtocollo = Convert.ToString(rd["CodGruppoProtocollo"]);
			}
			if(rd["ProduttoSoftware"] != DBNull.Value) {
				_Parametri.ProduttoSoftware = Convert.ToString(rd["ProduttoSoftware"]);
			}
			if(rd["NomeSoftware"] != DBNull.Value) {
				_Parametri.NomeSoftware = Convert.ToString(rd["NomeSoftware"]);
			}
			if(rd["AbilitaCheckInOut"] != DBNull.Value) {
				_Parametri.AbilitaCheckInOut = Convert.ToString(rd["AbilitaCheckInOut"]);
			}
			if(rd["AbilitaCheckInOutFileGrafici"] != DBNull.Value) {
				_Parametri.AbilitaCheckInOutFileGrafici = Convert.ToString(rd["AbilitaCheckInOutFileGrafici"]);
			}
			if(rd["AbilitaCheckInOutMantieniTipoFile"] != DBNull.Value) {
				_Parametri.AbilitaCheckInOutMantieniTipoFile = Convert.ToString(rd["AbilitaCheckInOutMantieniTipoFile"]);
			}
			if(rd["CodiceChk"] != DBNull.Value) {
				_Parametri.CodiceChk = Convert.ToString(rd["CodiceChk"]);
			}
			if(rd["ConveritaSicurezza"] != DBNull.Value) {
				_Parametri.ConveritaSicurezza = Convert.ToInt32(rd["ConveritaSicurezza"]);
			}
			if(rd["ConveritaSMTP"] != DBNull.Value) {
				_Parametri.ConveritaSMTP = Convert.ToInt32(rd["ConveritaSMTP"]);
			}
			if(rd["idCategoriaManuale"] != DBNull.Value) {
				_Parametri.idCategoriaManuale = Convert.ToInt32(rd["idCategoriaManuale"]);
			}
			if(rd["idCategoriaFePassive"] != DBNull.Value) {
				_Parametri.idCategoriaFePassive = Convert.ToInt32(rd["idCategoriaFePassive"]);
			}
			if(rd["urlWsDocEasyApi"] != DBNull.Value) {
				_Parametri.urlWsDocEasyApi = Convert.ToString(rd["urlWsDocEasyApi"]);
			}
			if(rd["NumeroGiorniRecuperoEmailFePassive"] != DBNull.Value) {
				_Parametri.NumeroGiorniRecuperoEmailFePassive = Convert.ToInt32(rd["NumeroGiorniRecuperoEmailFePassive"]);
			}
			if(rd["VersioneComp"] != DBNull.Value) {
				_Parametri.VersioneComp = Convert.ToInt32(rd["VersioneComp"]);
			}
			if(rd["idCategoriaNotifichePassive"] != DBNull.Value) {
				_Parametri.idCategoriaNotifichePassive = Convert.ToInt32(rd["idCategoriaNotifichePassive"]);
			}
			// The last five columns are probed with SqlDataReaderHasColumn before reading, so a
			// result set without them still maps. Those properties then keep their defaults:
			// VersioneCompDb 0, AggiornaStatoAranciaAutomatico "S", and null for the other three.
			if(SqlDataReaderHasColumn(rd, "VersioneCompDb") && rd["VersioneCompDb"] != DBNull.Value) {
				_Parametri.VersioneCompDb = Convert.ToInt32(rd["VersioneCompDb"]);
			}
			if(SqlDataReaderHasColumn(rd, "urlWsArancia") && rd["urlWsArancia"] != DBNull.Value) {
				_Parametri.urlWsArancia = Convert.ToString(rd["urlWsArancia"]);
			}
			if(SqlDataReaderHasColumn(rd, "AggiornaStatoAranciaAutomatico") && rd["AggiornaStatoAranciaAutomatico"] != DBNull.Value) {
				_Parametri.AggiornaStatoAranciaAutomatico = Convert.ToString(rd["AggiornaStatoAranciaAutomatico"]);
			}
			if (SqlDataReaderHasColumn(rd, "DtUltimoPostInfo") && rd["DtUltimoPostInfo"] != DBNull.Value) {
				_Parametri.DtUltimoPostInfo = Convert.ToDateTime(rd["DtUltimoPostInfo"]);
			}
			if (SqlDataReaderHasColumn(rd, "idCategorieAllegatiAutofatture") && rd["idCategorieAllegatiAutofatture"] != DBNull.Value) {
				_Parametri.idCategorieAllegatiAutofatture = Convert.ToInt32(rd["idCategorieAllegatiAutofatture"]);
			}
			// Marked not new, so Save on a loaded row issues UPDATE … WHERE id = @id.
			_Parametri.IsNew = false;
			return _Parametri;
		}

		/// <summary>
		/// Each constant's value equals its name and matches a Parametri column. The same names
		/// appear as string literals in GetByReaderRow, AddParameters and the SQL texts, so
		/// renaming a column means changing all of them; the constants do not feed those places.
		/// </summary>
		public struct Columns
		{
			public const string id = "id";
			public const string Versione = "Versione";
			public const string instid = "instid";
			public const string IdRicercaEstesa = "IdRicercaEstesa";
			public const string CartellaAppoggioBackupDb = "CartellaAppoggioBackupDb";
			public const string DestinazioneBackup = "DestinazioneBackup";
			public const string MessaggioAvvenutaIndicizzazione = "MessaggioAvvenutaIndicizzazione";
			public const string PathBaseFileIndicizzati = "PathBaseFileIndicizzati";
			public const string MessaggioIndicizzazioneNonRiuscita = "MessaggioIndicizzazioneNonRiuscita";
			public const string Fascicoli_VisibilitaDefault = "Fascicoli_VisibilitaDefault";
			public const string MaxFileIndicizzatiSuCartella = "MaxFileIndicizzatiSuCartella";
			public const string ComprimiFileInArchiviazione = "ComprimiFileInArchiviazione";
			public const string SogliaCompressione = "SogliaCompressione";
			public const string MessaggioCompressioneNonRiuscita = "MessaggioCompressioneNonRiuscita";
			public const string FiltroAutomaticoInRicercaInCategoria = "FiltroAutomaticoInRicercaInCategoria";
			public const string RicercaAutomaticamenteFascicoli = "RicercaAutomaticamenteFascicoli";
			public const string ValidazioneUtentiBusiness = "ValidazioneUtentiBusiness";
			public const string CartellaAggiornamenti = "CartellaAggiornamenti";
			public const string AggiornamentiAutomatici = "AggiornamentiAutomatici";
			public const string TopGriglia = "TopGriglia";
			public const string SmtpHost = "SmtpHost";
			public const string SmtpPassword = "SmtpPassword";
			public const string SmtpUserName = "SmtpUserName";
			public const string SmtpPorta = "SmtpPorta";
			public const string CancellaRevisioni = "CancellaRevisioni";
			public const string CancellaRevisioniBatch = "CancellaRevisioniBatch";
			public const string BloccaModificheRevisioni = "BloccaModificheRevisioni";
			public const string SmtpEmailFrom = "SmtpEmailFrom";
			public const string CodGruppoRicerca = "CodGruppoRicerca";
			public const string VisualizzaTutteCategorieInRicerca = "VisualizzaTutteCategorieInRicerca";
			public const string ChiudiFormRicerca = "ChiudiFormRicerca";
			public const string ControllaValidazioneXml = "ControllaValidazioneXml";
			public const string AbilitaModicheStatoFE = "AbilitaModicheStatoFE";
			public const string NumeroGiorniRecuperoEmail = "NumeroGiorniRecuperoEmail";
			public const string idCategoriaNotifiche = "idCategoriaNotifiche";
			public const string idCategorieAllegati = "idCategorieAllegati";
			public const string CodGruppoSuperWF = "CodGruppoSuperWF";
			public const string AbilitaActiveDirectory = "AbilitaActiveDirectory";
			public const string urlWsDocEasy = "urlWsDocEasy";
			public const string AggiornaStatoDocEasyAutomatico = "AggiornaStatoDocEasyAutomatico";
			public const string MantieniNomeFileOriginaleInRevisione = "MantieniNomeFileOriginaleInRevisione";
			public const string SicurezzaUtente = "SicurezzaUtente";
			public const string SicurezzaPassword = "SicurezzaPassword";
			public const string SicurezzaDominio = "SicurezzaDominio";
			public const string SicurezzaAbilitata = "SicurezzaAbilitata";
			public const string AbilitaCreazioneAnteprime = "AbilitaCreazioneAnteprime";
			public const string CodGruppoProtocollo = "CodGruppoProtocollo";
			public const string ProduttoSoftware = "ProduttoSoftware";
			public const string NomeSoftware = "NomeSoftware";
			public const string AbilitaCheckInOut = "AbilitaCheckInOut";
			public const string AbilitaCheckInOutFileGrafici = "AbilitaCheckInOutFileGrafici";
			public const string AbilitaCheckInOutMantieniTipoFile = "AbilitaCheckInOutMantieniTipoFile";
			public const string CodiceChk = "CodiceChk";
			public const string ConveritaSicurezza = "ConveritaSicurezza";
			public const string ConveritaSMTP = "ConveritaSMTP";
			public const string idCategoriaManuale = "idCategoriaManuale";
			public const string idCategoriaFePassive = "idCategoriaFePassive";
			public const string urlWsDocEasyApi = "urlWsDocEasyApi";
			public const string NumeroGiorniRecuperoEmailFePassive = "NumeroGiorniRecuperoEmailFePassive";
			public const string VersioneComp = "VersioneComp";
			public const string idCategoriaNotifichePassive = "idCategoriaNotifichePassive";
			public const string VersioneCompDb = "VersioneCompDb";
			public const string urlWsArancia = "urlWsArancia";
			public const string AggiornaStatoAranciaAutomatico = "AggiornaStatoAranciaAutomatico";
			public const string DtUltimoPostInfo = "DtUltimoPostInfo";
			public const string idCategorieAllegatiAutofatture = "idCategorieAllegatiAutofatture";

		}

		/// <summary>
		/// Names of members that have no column of their own. DtUltimoPostInfo_Str is a string view
		/// over DtUltimoPostInfo, so it is kept apart from Columns.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DtUltimoPostInfo_Str = "DtUltimoPostInfo_Str";
		}


		#region "Metodi e funzioni statiche"
		/// <summary>
		/// Returns every row, unordered, through GetByDataReader, including the pagination total
		/// when the query supplies one.
		/// </summary>
		public static Parametri_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Parametri "));
		}


		/// <summary>
		/// ColsOrder is appended after ORDER BY once VerificaOrdinamento accepts it. A null or
		/// empty ColsOrder passes unchanged and leaves ORDER BY with nothing after it, which SQL
		/// Server rejects; the error surfaces as the wrapped exception from GetByDataReader.
		/// </summary>
		public static Parametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Parametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Same query as GetAllCollection, but the rows come back as a DataTable from TnetSql, with
		/// no entity mapping, IsNew handling or pagination total.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Parametri");
		}

		/// <summary>
		/// Ordered DataTable variant, with the same VerificaOrdinamento check and the same
		/// empty-order case as GetAllCollection_Ord.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Parametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		// ammette solo nomi di colonna, spazi, virgole, punti e parentesi quadre
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Null or empty input is returned as it is. Anything else must be a comma-separated list
			// of column names (plain, dotted or bracketed), each optionally followed by ASC or
			// DESC. For example, "Versione DESC,
			// [id]" passes, while "id; DELETE" throws ArgumentException because of the semicolon.
			// The text is concatenated directly after ORDER BY, so this check is the only guard on
			// it.
			if (!String.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				// Thrown before any SQL is built, so a rejected order string never reaches the
				// database.
				throw new ArgumentException("Ordinamento non valido");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Opens its own connection from TnetSql.ConnectionString and attaches it to cmd, replacing
		/// any connection the caller set. The reader and the connection are closed in finally,
		/// whether the loop finishes or throws.
		/// </summary>
		public static Parametri_Collection GetByDataReader(SqlCommand cmd)
		{
			Parametri_Collection _coll = new Parametri_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = conn;

			// Open sits outside the try, so a failure to connect propagates as the original
			// exception, without the wrapping applied below.
			conn.Open();

			// _first makes the pagination total be read exactly once, from the first row only.
			bool _first = true;

			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
					if (_first == true)
					{
						_first = false;
						try
						{
							// The cast to int needs the column value to be a boxed int. If the
							// query has no totaleRigheQuery column, or the value is NULL or of
							// another type, the exception is swallowed and
							// TotaleRighePerPaginazione keeps the value the collection started
							// with.
							_coll.TotaleRighePerPaginazione = ((int)rd["totaleRigheQuery"]);
						}
						catch
						{
						}
					}

					_coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException _sqlerr)
			{
				// Both catch blocks rewrap into a plain Exception that keeps the message and the
				// original as InnerException. Callers catching SqlException therefore will not see
				// one at the top level and must look at InnerException.
				throw new Exception(_sqlerr.Message, _sqlerr);
			}
			catch (Exception _err)
			{
				throw new Exception(_err.Message, _err);
			}
			finally
			{
				//Chiudo sempre la connessione
				if (rd != null && !rd.IsClosed)
					rd.Close();

				// Close then Dispose in finally release the connection on success and on error.
				// The reader is closed first because its connection is closed right after.
				conn.Close();
				conn.Dispose();
			}

			return _coll;
		}

		/// <summary>
		/// Filters on id through Parametri_Query and returns the first match, or null when there is
		/// none. par_id is passed as object, so handling its type is left to AddWhereUguale.
		/// </summary>
		public static Parametri GetByPk(object par_id)
		{
			Parametri_Query _qry = new Parametri_Query();
			_qry.AddWhereUguale("id", par_id);

			Parametri_Collection _coll = _qry.GetCollection();
			if (_coll.Count > 0)
			{
				return _coll[0];
			}

			return null;
		}
		#endregion

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter _id;
			if(this._id == null) {
				_id = new SqlParameter("@id", DBNull.Value);
			} else {
				_id = new SqlParameter("@id", this._id);
			}
			_id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_id);

			SqlParameter _Versione;
			if(this._Versione == null) {
				_Versione = new SqlParameter("@Versione", DBNull.Value);
			} else {
				_Versione = new SqlParameter("@Versione", this._Versione);
			}
			// Versione is a decimal in the class but is bound as SqlDbType.Float, so the value is
			// sent as a floating-point number; for example, 2.1m goes out as the double nearest
			// 2.1.
			_Versione.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(_Versione);

			SqlParameter _instid;
			if(this._instid == null) {
				_instid = new SqlParameter("@instid", DBNull.Value);
			} else {
				_instid = new SqlParameter("@instid", this._instid);
			}
			_instid.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_instid);

			SqlParameter _IdRicercaEstesa;
			if(this._IdRicercaEstesa == null) {
				_IdRicercaEstesa = new SqlParameter("@IdRicercaEstesa", DBNull.Value);
			} else {
				_IdRicercaEstesa = new SqlParameter("@IdRicercaEstesa", this._IdRicercaEstesa);
			}
			_IdRicercaEstesa.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_IdRicercaEstesa);

			SqlParameter _CartellaAppoggioBackupDb;
			if(this._CartellaAppoggioBackupDb == null) {
				_CartellaAppoggioBackupDb = new SqlParameter("@CartellaAppoggioBackupDb", DBNull.Value);
			} else {
				_CartellaAppoggioBackupDb = new SqlParameter("@CartellaAppoggioBackupDb", this._CartellaAppoggioBackupDb);
			}
			// String parameters are bound as NVarChar with no explicit Size, so each parameter's
			// length follows its value. Both callers run Verifica before reaching here, so lengths
			// have already been checked.
			_CartellaAppoggioBackupDb.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_CartellaAppoggioBackupDb);

			SqlParameter _DestinazioneBackup;
			if(this._DestinazioneBackup == null) {
				_DestinazioneBackup = new SqlParameter("@DestinazioneBackup", DBNull.Value);
			} else {
				_DestinazioneBackup = new SqlParameter("@DestinazioneBackup", this._DestinazioneBackup);
			}
			_DestinazioneBackup.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_DestinazioneBackup);

			SqlParameter _MessaggioAvvenutaIndicizzazione;
			if(this._MessaggioAvvenutaIndicizzazione == null) {
				_MessaggioAvvenutaIndicizzazione = new SqlParameter("@MessaggioAvvenutaIndicizzazione", DBNull.Value);
			} else {
				_MessaggioAvvenutaIndicizzazione = new SqlParameter("@MessaggioAvvenutaIndicizzazione", this._MessaggioAvvenutaIndicizzazione);
			}
			_MessaggioAvvenutaIndicizzazione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_MessaggioAvvenutaIndicizzazione);

			SqlParameter _PathBaseFileIndicizzati;
			if(this._PathBaseFileIndicizzati == null) {
				_PathBaseFileIndicizzati = new SqlParameter("@PathBaseFileIndicizzati", DBNull.Value);
			} else {
				_PathBaseFileIndicizzati = new SqlParameter("@PathBaseFileIndicizzati", this._PathBaseFileIndicizzati);
			}
			_PathBaseFileIndicizzati.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_PathBaseFileIndicizzati);

			SqlParameter _MessaggioIndicizzazioneNonRiuscita;
			if(this._MessaggioIndicizzazioneNonRiuscita == null) {
				_MessaggioIndicizzazioneNonRiuscita = new SqlParameter("@MessaggioIndicizzazioneNonRiuscita", DBNull.Value);
			} else {
				_MessaggioIndicizzazioneNonRiuscita = new SqlParameter("@MessaggioIndicizzazioneNonRiuscita", this._MessaggioIndicizzazioneNonRiuscita);
			}
			_MessaggioIndicizzazioneNonRiuscita.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_MessaggioIndicizzazioneNonRiuscita);

			SqlParameter _Fascicoli_VisibilitaDefault;
			if(this._Fascicoli_VisibilitaDefault == null) {
				_Fascicoli_VisibilitaDefault = new SqlParameter("@Fascicoli_VisibilitaDefault", DBNull.Value);
			} else {
				_Fascicoli_VisibilitaDefault = new SqlParameter("@Fascicoli_VisibilitaDefault", this._Fascicoli_VisibilitaDefault);
			}
			_Fascicoli_VisibilitaDefault.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_Fascicoli_VisibilitaDefault);

			SqlParameter _MaxFileIndicizzatiSuCartella;
			if(this._MaxFileIndicizzatiSuCartella == null) {
				_MaxFileIndicizzatiSuCartella = new SqlParameter("@MaxFileIndicizzatiSuCartella", DBNull.Value);
			} else {
				_MaxFileIndicizzatiSuCartella = new SqlParameter("@MaxFileIndicizzatiSuCartella", this._MaxFileIndicizzatiSuCartella);
			}
			_MaxFileIndicizzatiSuCartella.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_MaxFileIndicizzatiSuCartella);

			SqlParameter _ComprimiFileInArchiviazione;
			if(this._ComprimiFileInArchiviazione == null) {
				_ComprimiFileInArchiviazione = new SqlParameter("@ComprimiFileInArchiviazione", DBNull.Value);
			} else {
				_ComprimiFileInArchiviazione = new SqlParameter("@ComprimiFileInArchiviazione", this._ComprimiFileInArchiviazione);
			}
			_ComprimiFileInArchiviazione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_ComprimiFileInArchiviazione);

			SqlParameter _SogliaCompressione;
			if(this._SogliaCompressione == null) {
				_SogliaCompressione = new SqlParameter("@SogliaCompressione", DBNull.Value);
			} else {
				_SogliaCompressione = new SqlParameter("@SogliaCompressione", this._SogliaCompressione);
			}
			_SogliaCompressione.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_SogliaCompressione);

			SqlParameter _MessaggioCompressioneNonRiuscita;
			if(this._MessaggioCompressioneNonRiuscita == null) {
				_MessaggioCompressioneNonRiuscita = new SqlParameter("@MessaggioCompressioneNonRiuscita", DBNull.Value);
			} else {
				_MessaggioCompressioneNonRiuscita = new SqlParameter("@MessaggioCompressioneNonRiuscita", this._MessaggioCompressioneNonRiuscita);
			}
			_MessaggioCompressioneNonRiuscita.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_MessaggioCompressioneNonRiuscita);

			SqlParameter _FiltroAutomaticoInRicercaInCategoria;
			if(this._FiltroAutomaticoInRicercaInCategoria == null) {
				_FiltroAutomaticoInRicercaInCategoria = new SqlParameter("@FiltroAutomaticoInRicercaInCategoria", DBNull.Value);
			} else {
				_FiltroAutomaticoInRicercaInCategoria = new SqlParameter("@FiltroAutomaticoInRicercaInCategoria", this._FiltroAutomaticoInRicercaInCategoria);
			}
			_FiltroAutomaticoInRicercaInCategoria.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_FiltroAutomaticoInRicercaInCategoria);

			SqlParameter _RicercaAutomaticamenteFascicoli;
			if(this._RicercaAutomaticamenteFascicoli == null) {
				_RicercaAutomaticamenteFascicoli = new SqlParameter("@RicercaAutomaticamenteFascicoli", DBNull.Value);
			} else {
				_RicercaAutomaticamenteFascicoli = new SqlParameter("@RicercaAutomaticamenteFascicoli", this._RicercaAutomaticamenteFascicoli);
			}
			_RicercaAutomaticamenteFascicoli.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_RicercaAutomaticamenteFascicoli);

			SqlParameter _ValidazioneUtentiBusiness;
			if(this._ValidazioneUtentiBusiness == null) {
				_ValidazioneUtentiBusiness = new SqlParameter("@ValidazioneUtentiBusiness", DBNull.Value);
			} else {
				_ValidazioneUtentiBusiness = new SqlParameter("@ValidazioneUtentiBusiness", this._ValidazioneUtentiBusiness);
			}
			_ValidazioneUtentiBusiness.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_ValidazioneUtentiBusiness);

			SqlParameter _CartellaAggiornamenti;
			if(this._CartellaAggiornamenti == null) {
				_CartellaAggiornamenti = new SqlParameter("@CartellaAggiornamenti", DBNull.Value);
			} else {
				_CartellaAggiornamenti = new SqlParameter("@CartellaAggiornamenti", this._CartellaAggiornamenti);
			}
			_CartellaAggiornamenti.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_CartellaAggiornamenti);

			SqlParameter _AggiornamentiAutomatici;
			if(this._AggiornamentiAutomatici == null) {
				_AggiornamentiAutomatici = new SqlParameter("@AggiornamentiAutomatici", DBNull.Value);
			} else {
				_AggiornamentiAutomatici = new SqlParameter("@AggiornamentiAutomatici", this._AggiornamentiAutomatici);
			}
			_AggiornamentiAutomatici.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AggiornamentiAutomatici);

			SqlParameter _TopGriglia;
			if(this._TopGriglia == null) {
				_TopGriglia = new SqlParameter("@TopGriglia", DBNull.Value);
			} else {
				_TopGriglia = new SqlParameter("@TopGriglia", this._TopGriglia);
			}
			_TopGriglia.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_TopGriglia);

			SqlParameter _SmtpHost;
			if(this._SmtpHost == null) {
				_SmtpHost = new SqlParameter("@SmtpHost", DBNull.Value);
			} else {
				_SmtpHost = new SqlParameter("@SmtpHost", this._SmtpHost);
			}
			_SmtpHost.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SmtpHost);

			SqlParameter _SmtpPassword;
			if(this._SmtpPassword == null) {
				_SmtpPassword = new SqlParameter("@SmtpPassword", DBNull.Value);
			} else {
				_SmtpPassword = new SqlParameter("@SmtpPassword", this._SmtpPassword);
			}
			_SmtpPassword.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SmtpPassword);

			SqlParameter _SmtpUserName;
			if(this._SmtpUserName == null) {
				_SmtpUserName = new SqlParameter("@SmtpUserName", DBNull.Value);
			} else {
				_SmtpUserName = new SqlParameter("@SmtpUserName", this._SmtpUserName);
			}
			_SmtpUserName.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SmtpUserName);

			SqlParameter _SmtpPorta;
			if(this._SmtpPorta == null) {
				_SmtpPorta = new SqlParameter("@SmtpPorta", DBNull.Value);
			} else {
				_SmtpPorta = new SqlParameter("@SmtpPorta", this._SmtpPorta);
			}
			_SmtpPorta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SmtpPorta);

			SqlParameter _CancellaRevisioni;
			if(this._CancellaRevisioni == null) {
				_CancellaRevisioni = new SqlParameter("@CancellaRevisioni", DBNull.Value);
			} else {
				_CancellaRevisioni = new SqlParameter("@CancellaRevisioni", this._CancellaRevisioni);
			}
			_CancellaRevisioni.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_CancellaRevisioni);

			SqlParameter _CancellaRevisioniBatch;
			if(this._CancellaRevisioniBatch == null) {
				_CancellaRevisioniBatch = new SqlParameter("@CancellaRevisioniBatch", DBNull.Value);
			} else {
				_CancellaRevisioniBatch = new SqlParameter("@CancellaRevisioniBatch", this._CancellaRevisioniBatch);
			}
			_CancellaRevisioniBatch.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_CancellaRevisioniBatch);

			SqlParameter _BloccaModificheRevisioni;
			if(this._BloccaModificheRevisioni == null) {
				_BloccaModificheRevisioni = new SqlParameter("@BloccaModificheRevisioni", DBNull.Value);
			} else {
				_BloccaModificheRevisioni = new SqlParameter("@BloccaModificheRevisioni", this._BloccaModificheRevisioni);
			}
			_BloccaModificheRevisioni.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_BloccaModificheRevisioni);

			SqlParameter _SmtpEmailFrom;
			if(this._SmtpEmailFrom == null) {
				_SmtpEmailFrom = new SqlParameter("@SmtpEmailFrom", DBNull.Value);
			} else {
				_SmtpEmailFrom = new SqlParameter("@SmtpEmailFrom", this._SmtpEmailFrom);
			}
			_SmtpEmailFrom.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SmtpEmailFrom);

			SqlParameter _CodGruppoRicerca;
			if(this._CodGruppoRicerca == null) {
				_CodGruppoRicerca = new SqlParameter("@CodGruppoRicerca", DBNull.Value);
			} else {
				_CodGruppoRicerca = new SqlParameter("@CodGruppoRicerca", this._CodGruppoRicerca);
			}
			_CodGruppoRicerca.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_CodGruppoRicerca);

			SqlParameter _VisualizzaTutteCategorieInRicerca;
			if(this._VisualizzaTutteCategorieInRicerca == null) {
				_VisualizzaTutteCategorieInRicerca = new SqlParameter("@VisualizzaTutteCategorieInRicerca", DBNull.Value);
			} else {
				_VisualizzaTutteCategorieInRicerca = new SqlParameter("@VisualizzaTutteCategorieInRicerca", this._VisualizzaTutteCategorieInRicerca);
			}
			_VisualizzaTutteCategorieInRicerca.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_VisualizzaTutteCategorieInRicerca);

			SqlParameter _ChiudiFormRicerca;
			if(this._ChiudiFormRicerca == null) {
				_ChiudiFormRicerca = new SqlParameter("@ChiudiFormRicerca", DBNull.Value);
			} else {
				_ChiudiFormRicerca = new SqlParameter("@ChiudiFormRicerca", this._ChiudiFormRicerca);
			}
			_ChiudiFormRicerca.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_ChiudiFormRicerca);

			SqlParameter _ControllaValidazioneXml;
			if(this._ControllaValidazioneXml == null) {
				_ControllaValidazioneXml = new SqlParameter("@ControllaValidazioneXml", DBNull.Value);
			} else {
				_ControllaValidazioneXml = new SqlParameter("@ControllaValidazioneXml", this._ControllaValidazioneXml);
			}
			_ControllaValidazioneXml.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_ControllaValidazioneXml);

			SqlParameter _AbilitaModicheStatoFE;
			if(this._AbilitaModicheStatoFE == null) {
				_AbilitaModicheStatoFE = new SqlParameter("@AbilitaModicheStatoFE", DBNull.Value);
			} else {
				_AbilitaModicheStatoFE = new SqlParameter("@AbilitaModicheStatoFE", this._AbilitaModicheStatoFE);
			}
			_AbilitaModicheStatoFE.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AbilitaModicheStatoFE);

			SqlParameter _NumeroGiorniRecuperoEmail;
			if(this._NumeroGiorniRecuperoEmail == null) {
				_NumeroGiorniRecuperoEmail = new SqlParameter("@NumeroGiorniRecuperoEmail", DBNull.Value);
			} else {
				_NumeroGiorniRecuperoEmail = new SqlParameter("@NumeroGiorniRecuperoEmail", this._NumeroGiorniRecuperoEmail);
			}
			_NumeroGiorniRecuperoEmail.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_NumeroGiorniRecuperoEmail);

			SqlParameter _idCategoriaNotifiche;
			if(this._idCategoriaNotifiche == null) {
				_idCategoriaNotifiche = new SqlParameter("@idCategoriaNotifiche", DBNull.Value);
			} else {
				_idCategoriaNotifiche = new SqlParameter("@idCategoriaNotifiche", this._idCategoriaNotifiche);
			}
			_idCategoriaNotifiche.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_idCategoriaNotifiche);

			SqlParameter _idCategorieAllegati;
			if(this._idCategorieAllegati == null) {
				_idCategorieAllegati = new SqlParameter("@idCategorieAllegati", DBNull.Value);
			} else {
				_idCategorieAllegati = new SqlParameter("@idCategorieAllegati", this._idCategorieAllegati);
			}
			_idCategorieAllegati.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_idCategorieAllegati);

			SqlParameter _CodGruppoSuperWF;
			if(this._CodGruppoSuperWF == null) {
				_CodGruppoSuperWF = new SqlParameter("@CodGruppoSuperWF", DBNull.Value);
			} else {
				_CodGruppoSuperWF = new SqlParameter("@CodGruppoSuperWF", this._CodGruppoSuperWF);
			}
			_CodGruppoSuperWF.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_CodGruppoSuperWF);

			SqlParameter _AbilitaActiveDirectory;
			if(this._AbilitaActiveDirectory == null) {
				_AbilitaActiveDirectory = new SqlParameter("@AbilitaActiveDirectory", DBNull.Value);
			} else {
				_AbilitaActiveDirectory = new SqlParameter("@AbilitaActiveDirectory", this._AbilitaActiveDirectory);
			}
			_AbilitaActiveDirectory.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AbilitaActiveDirectory);

			SqlParameter _urlWsDocEasy;
			if(this._urlWsDocEasy == null) {
				_urlWsDocEasy = new SqlParameter("@urlWsDocEasy", DBNull.Value);
			} else {
				_urlWsDocEasy = new SqlParameter("@urlWsDocEasy", this._urlWsDocEasy);
			}
			_urlWsDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_urlWsDocEasy);

			SqlParameter _AggiornaStatoDocEasyAutomatico;
			if(this._AggiornaStatoDocEasyAutomatico == null) {
				_AggiornaStatoDocEasyAutomatico = new SqlParameter("@AggiornaStatoDocEasyAutomatico", DBNull.Value);
			} else {
				_AggiornaStatoDocEasyAutomatico = new SqlParameter("@AggiornaStatoDocEasyAutomatico", this._AggiornaStatoDocEasyAutomatico);
			}
			_AggiornaStatoDocEasyAutomatico.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AggiornaStatoDocEasyAutomatico);

			SqlParameter _MantieniNomeFileOriginaleInRevisione;
			if(this._MantieniNomeFileOriginaleInRevisione == null) {
				_MantieniNomeFileOriginaleInRevisione = new SqlParameter("@MantieniNomeFileOriginaleInRevisione", DBNull.Value);
			} else {
				_MantieniNomeFileOriginaleInRevisione = new SqlParameter("@MantieniNomeFileOriginaleInRevisione", this._MantieniNomeFileOriginaleInRevisione);
			}
			// MantieniNomeFileOriginaleInRevisione alone among the string parameters is bound as
			// VarChar rather than NVarChar.
			_MantieniNomeFileOriginaleInRevisione.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(_MantieniNomeFileOriginaleInRevisione);

			SqlParameter _SicurezzaUtente;
			if(this._SicurezzaUtente == null) {
				_SicurezzaUtente = new SqlParameter("@SicurezzaUtente", DBNull.Value);
			} else {
				_SicurezzaUtente = new SqlParameter("@SicurezzaUtente", this._SicurezzaUtente);
			}
			_SicurezzaUtente.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SicurezzaUtente);

			SqlParameter _SicurezzaPassword;
			if(this._SicurezzaPassword == null) {
				_SicurezzaPassword = new SqlParameter("@SicurezzaPassword", DBNull.Value);
			} else {
				_SicurezzaPassword = new SqlParameter("@SicurezzaPassword", this._SicurezzaPassword);
			}
			_SicurezzaPassword.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SicurezzaPassword);

			SqlParameter _SicurezzaDominio;
			if(this._SicurezzaDominio == null) {
				_SicurezzaDominio = new SqlParameter("@SicurezzaDominio", DBNull.Value);
			} else {
				_SicurezzaDominio = new SqlParameter("@SicurezzaDominio", this._SicurezzaDominio);
			}
			_SicurezzaDominio.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SicurezzaDominio);

			SqlParameter _SicurezzaAbilitata;
			if(this._SicurezzaAbilitata == null) {
				_SicurezzaAbilitata = new SqlParameter("@SicurezzaAbilitata", DBNull.Value);
			} else {
				_SicurezzaAbilitata = new SqlParameter("@SicurezzaAbilitata", this._SicurezzaAbilitata);
			}
			_SicurezzaAbilitata.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_SicurezzaAbilitata);

			SqlParameter _AbilitaCreazioneAnteprime;
			if(this._AbilitaCreazioneAnteprime == null) {
				_AbilitaCreazioneAnteprime = new SqlParameter("@AbilitaCreazioneAnteprime", DBNull.Value);
			} else {
				_AbilitaCreazioneAnteprime = new SqlParameter("@AbilitaCreazioneAnteprime", this._AbilitaCreazioneAnteprime);
			}
			_AbilitaCreazioneAnteprime.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AbilitaCreazioneAnteprime);

			SqlParameter _CodGruppoProtocollo;
			if(this._CodGruppoProtocollo == null) {
				_CodGruppoProtocollo = new SqlParameter("@CodGruppoProtocollo", DBNull.Value);
			} else {
				_CodGruppoProtocollo = new SqlParameter("@CodGruppoProtocollo", this._CodGruppoProtocollo);
			}
			_CodGruppoProtocollo.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_CodGruppoProtocollo);

			SqlParameter _ProduttoSoftware;
			if(this._ProduttoSoftware == null) {
				_ProduttoSoftware = new SqlParameter("@ProduttoSoftware", DBNull.Value);
			} else {
				_ProduttoSoftware = new SqlParameter("@ProduttoSoftware", this._ProduttoSoftware);
			}
			_ProduttoSoftware.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_ProduttoSoftware);

			SqlParameter _NomeSoftware;
			if(this._NomeSoftware == null) {
				_NomeSoftware = new SqlParameter("@NomeSoftware", DBNull.Value);
			} else {
				_NomeSoftware = new SqlParameter("@NomeSoftware", this._NomeSoftware);
			}
			_NomeSoftware.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_NomeSoftware);

			SqlParameter _AbilitaCheckInOut;
			if(this._AbilitaCheckInOut == null) {
				_AbilitaCheckInOut = new SqlParameter("@AbilitaCheckInOut", DBNull.Value);
			} else {
				_AbilitaCheckInOut = new SqlParameter("@AbilitaCheckInOut", this._AbilitaCheckInOut);
			}
			_AbilitaCheckInOut.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AbilitaCheckInOut);

			SqlParameter _AbilitaCheckInOutFileGrafici;
			if(this._AbilitaCheckInOutFileGrafici == null) {
				_AbilitaCheckInOutFileGrafici = new SqlParameter("@AbilitaCheckInOutFileGrafici", DBNull.Value);
			} else {
				_AbilitaCheckInOutFileGrafici = new SqlParameter("@AbilitaCheckInOutFileGrafici", this._AbilitaCheckInOutFileGrafici);
			}
			_AbilitaCheckInOutFileGrafici.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AbilitaCheckInOutFileGrafici);

			SqlParameter _AbilitaCheckInOutMantieniTipoFile;
			if(this._AbilitaCheckInOutMantieniTipoFile == null) {
				_AbilitaCheckInOutMantieniTipoFile = new SqlParameter("@AbilitaCheckInOutMantieniTipoFile", DBNull.Value);
			} else {
				_AbilitaCheckInOutMantieniTipoFile = new SqlParameter("@AbilitaCheckInOutMantieniTipoFile", this._AbilitaCheckInOutMantieniTipoFile);
			}
			_AbilitaCheckInOutMantieniTipoFile.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AbilitaCheckInOutMantieniTipoFile);

			SqlParameter _CodiceChk;
			if(this._CodiceChk == null) {
				_CodiceChk = new SqlParameter("@CodiceChk", DBNull.Value);
			} else {
				_CodiceChk = new SqlParameter("@CodiceChk", this._CodiceChk);
			}
			_CodiceChk.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_CodiceChk);

			SqlParameter _ConveritaSicurezza;
			if(this._ConveritaSicurezza == null) {
				_ConveritaSicurezza = new SqlParameter("@ConveritaSicurezza", DBNull.Value);
			} else {
				_ConveritaSicurezza = new SqlParameter("@ConveritaSicurezza", this._ConveritaSicurezza);
			}
			_ConveritaSicurezza.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_ConveritaSicurezza);

			SqlParameter _ConveritaSMTP;
			if(this._ConveritaSMTP == null) {
				_ConveritaSMTP = new SqlParameter("@ConveritaSMTP", DBNull.Value);
			} else {
				_ConveritaSMTP = new SqlParameter("@ConveritaSMTP", this._ConveritaSMTP);
			}
			_ConveritaSMTP.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_ConveritaSMTP);

			SqlParameter _idCategoriaManuale;
			if(this._idCategoriaManuale == null) {
				_idCategoriaManuale = new SqlParameter("@idCategoriaManuale", DBNull.Value);
			} else {
				_idCategoriaManuale = new SqlParameter("@idCategoriaManuale", this._idCategoriaManuale);
			}
			_idCategoriaManuale.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_idCategoriaManuale);

			SqlParameter _idCategoriaFePassive;
			if(this._idCategoriaFePassive == null) {
				_idCategoriaFePassive = new SqlParameter("@idCategoriaFePassive", DBNull.Value);
			} else {
				_idCategoriaFePassive = new SqlParameter("@idCategoriaFePassive", this._idCategoriaFePassive);
			}
			_idCategoriaFePassive.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_idCategoriaFePassive);

			SqlParameter _urlWsDocEasyApi;
			if(this._urlWsDocEasyApi == null) {
				_urlWsDocEasyApi = new SqlParameter("@urlWsDocEasyApi", DBNull.Value);
			} else {
				_urlWsDocEasyApi = new SqlParameter("@urlWsDocEasyApi", this._urlWsDocEasyApi);
			}
			_urlWsDocEasyApi.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_urlWsDocEasyApi);

			SqlParameter _NumeroGiorniRecuperoEmailFePassive;
			if(this._NumeroGiorniRecuperoEmailFePassive == null) {
				_NumeroGiorniRecuperoEmailFePassive = new SqlParameter("@NumeroGiorniRecuperoEmailFePassive", DBNull.Value);
			} else {
				_NumeroGiorniRecuperoEmailFePassive = new SqlParameter("@NumeroGiorniRecuperoEmailFePassive", this._NumeroGiorniRecuperoEmailFePassive);
			}
			_NumeroGiorniRecuperoEmailFePassive.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_NumeroGiorniRecuperoEmailFePassive);

			SqlParameter _VersioneComp;
			if(this._VersioneComp == null) {
				_VersioneComp = new SqlParameter("@VersioneComp", DBNull.Value);
			} else {
				_VersioneComp = new SqlParameter("@VersioneComp", this._VersioneComp);
			}
			_VersioneComp.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_VersioneComp);

			SqlParameter _idCategoriaNotifichePassive;
			if(this._idCategoriaNotifichePassive == null) {
				_idCategoriaNotifichePassive = new SqlParameter("@idCategoriaNotifichePassive", DBNull.Value);
			} else {
				_idCategoriaNotifichePassive = new SqlParameter("@idCategoriaNotifichePassive", this._idCategoriaNotifichePassive);
			}
			_idCategoriaNotifichePassive.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_idCategoriaNotifichePassive);

			SqlParameter _VersioneCompDb;
			if(this._VersioneCompDb == null) {
				_VersioneCompDb = new SqlParameter("@VersioneCompDb", DBNull.Value);
			} else {
				_VersioneCompDb = new SqlParameter("@VersioneCompDb", this._VersioneCompDb);
			}
			_VersioneCompDb.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_VersioneCompDb);

			SqlParameter _urlWsArancia;
			if(this._urlWsArancia == null) {
				_urlWsArancia = new SqlParameter("@urlWsArancia", DBNull.Value);
			} else {
				_urlWsArancia = new SqlParameter("@urlWsArancia", this._urlWsArancia);
			}
			_urlWsArancia.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_urlWsArancia);

			SqlParameter _AggiornaStatoAranciaAutomatico;
			if(this._AggiornaStatoAranciaAutomatico == null) {
				_AggiornaStatoAranciaAutomatico = new SqlParameter("@AggiornaStatoAranciaAutomatico", DBNull.Value);
			} else {
				_AggiornaStatoAranciaAutomatico = new SqlParameter("@AggiornaStatoAranciaAutomatico", this._AggiornaStatoAranciaAutomatico);
			}
			_AggiornaStatoAranciaAutomatico.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(_AggiornaStatoAranciaAutomatico);

			SqlParameter _DtUltimoPostInfo;
			if(this._DtUltimoPostInfo == null) {
				_DtUltimoPostInfo = new SqlParameter("@DtUltimoPostInfo", DBNull.Value);
			} else {
				_DtUltimoPostInfo = new SqlParameter("@DtUltimoPostInfo", this._DtUltimoPostInfo);
			}
			// Bound as SqlDbType.DateTime, so a value outside the SQL datetime range, such as
			// DateTime.MinValue, fails when the command executes.
			_DtUltimoPostInfo.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(_DtUltimoPostInfo);

			SqlParameter _idCategorieAllegatiAutofatture;
			if(this._idCategorieAllegatiAutofatture == null) {
				_idCategorieAllegatiAutofatture = new SqlParameter("@idCategorieAllegatiAutofatture", DBNull.Value);
			} else {
				_idCategorieAllegatiAutofatture = new SqlParameter("@idCategorieAllegatiAutofatture", this._idCategorieAllegatiAutofatture);
			}
			_idCategorieAllegatiAutofatture.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_idCategorieAllegatiAutofatture);
		}


		/// <summary>
		/// Validates lengths first, so an over-long field throws before any command exists. The
		/// INSERT lists id explicitly, so a new object whose id was never set inserts NULL into id.
		/// The returned command has no connection: Insert hands it to TnetSql.ExecuteNonQuery, and
		/// any other caller must attach one.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO Parametri(id, Versione, instid, IdRicercaEstesa, CartellaAppoggioBackupDb, DestinazioneBackup, MessaggioAvvenutaIndicizzazione, PathBaseFileIndicizzati, MessaggioIndicizzazioneNonRiuscita, Fascicoli_VisibilitaDefault, MaxFileIndicizzatiSuCartella, ComprimiFileInArchiviazione, SogliaCompressione, MessaggioCompressioneNonRiuscita, FiltroAutomaticoInRicercaInCategoria, RicercaAutomaticamenteFascicoli, ValidazioneUtentiBusiness, CartellaAggiornamenti, AggiornamentiAutomatici, TopGriglia, SmtpHost, SmtpPassword, SmtpUserName, SmtpPorta, CancellaRevisioni, CancellaRevisioniBatch, BloccaModificheRevisioni, SmtpEmailFrom, CodGruppoRicerca, VisualizzaTutteCategorieInRicerca, ChiudiFormRicerca, ControllaValidazioneXml, AbilitaModicheStatoFE, NumeroGiorniRecuperoEmail, idCategoriaNotifiche, idCategorieAllegati, CodGruppoSuperWF, AbilitaActiveDirectory, urlWsDocEasy, AggiornaStatoDocEasyAutomatico, MantieniNomeFileOriginaleInRevisione, SicurezzaUtente, SicurezzaPassword, SicurezzaDominio, SicurezzaAbilitata, AbilitaCreazioneAnteprime, CodGruppoProtocollo, ProduttoSoftware, NomeSoftware, AbilitaCheckInOut, AbilitaCheckInOutFileGrafici, AbilitaCheckInOutMantieniTipoFile, CodiceChk, ConveritaSicurezza, ConveritaSMTP, idCategoriaManuale, idCategoriaFePassive, urlWsDocEasyApi, NumeroGiorniRecuperoEmailFePassive, VersioneComp, idCategoriaNotifichePassive, VersioneCompDb, urlWsArancia, AggiornaStatoAranciaAutomatico, DtUltimoPostInfo, idCategorieAllegatiAutofatture) VALUES (@id, @Versione, @instid, @IdRicercaEstesa, @CartellaAppoggioBackupDb, @DestinazioneBackup, @MessaggioAvvenutaIndicizzazione, @PathBaseFileIndicizzati, @MessaggioIndicizzazioneNonRiuscita, @Fascicoli_VisibilitaDefault, @MaxFileIndicizzatiSuCartella, @ComprimiFileInArchiviazione, @SogliaCompressione, @MessaggioCompressioneNonRiuscita, @FiltroAutomaticoInRicercaInCategoria, @RicercaAutomaticamenteFascicoli, @ValidazioneUtentiBusiness, @CartellaAggiornamenti, @AggiornamentiAutomatici, @TopGriglia, @SmtpHost, @SmtpPassword, @SmtpUserName, @SmtpPorta, @CancellaRevisioni, @CancellaRevisioniBatch, @BloccaModificheRevisioni, @SmtpEmailFrom, @CodGruppoRicerca, @VisualizzaTutteCategorieInRicerca, @ChiudiFormRicerca, @ControllaValidazioneXml, @AbilitaModicheStatoFE, @NumeroGiorniRecuperoEmail, @idCategoriaNotifiche, @idCategorieAllegati, @CodGruppoSuperWF, @AbilitaActiveDirectory, @urlWsDocEasy, @AggiornaStatoDocEasyAutomatico, @MantieniNomeFileOriginaleInRevisione, @SicurezzaUtente, @SicurezzaPassword, @SicurezzaDominio, @SicurezzaAbilitata, @AbilitaCreazioneAnteprime, @CodGruppoProtocollo, @ProduttoSoftware, @NomeSoftware, @AbilitaCheckInOut, @AbilitaCheckInOutFileGrafici, @AbilitaCheckInOutMantieniTipoFile, @CodiceChk, @ConveritaSicurezza, @ConveritaSMTP, @idCategoriaManuale, @idCategoriaFePassive, @urlWsDocEasyApi, @NumeroGiorniRecuperoEmailFePassive, @VersioneComp, @idCategoriaNotifichePassive, @VersioneCompDb, @urlWsArancia, @AggiornaStatoAranciaAutomatico, @DtUltimoPostInfo, @idCategorieAllegatiAutofatture)";
			return cmd;
		}


		/// <summary>
		/// Returns whatever TnetSql.ExecuteNonQuery returns for the insert; IsNew is not changed.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}


		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE Parametri SET Versione = @Versione,instid = @instid,IdRicercaEstesa = @IdRicercaEstesa,CartellaAppoggioBackupDb = @CartellaAppoggioBackupDb,DestinazioneBackup = @DestinazioneBackup,MessaggioAvvenutaIndicizzazione = @MessaggioAvvenutaIndicizzazione,PathBaseFileIndicizzati = @PathBaseFileIndicizzati,MessaggioIndicizzazioneNonRiuscita = @MessaggioIndicizzazioneNonRiuscita,Fascicoli_VisibilitaDefault = @Fascicoli_VisibilitaDefault,MaxFileIndicizzatiSuCartella = @MaxFileIndicizzatiSuCartella,ComprimiFileInArchiviazione = @ComprimiFileInArchiviazione,SogliaCompressione = @SogliaCompressione,MessaggioCompressioneNonRiuscita = @MessaggioCompressioneNonRiuscita,FiltroAutomaticoInRicercaInCategoria = @FiltroAutomaticoInRicercaInCategoria,RicercaAutomaticamenteFascicoli = @RicercaAutomaticamenteFascicoli,ValidazioneUtentiBusiness = @ValidazioneUtentiBusiness,CartellaAggiornamenti = @CartellaAggiornamenti,AggiornamentiAutomatici = @AggiornamentiAutomatici,TopGriglia = @TopGriglia,SmtpHost = @SmtpHost,SmtpPassword = @SmtpPassword,SmtpUserName = @SmtpUserName,SmtpPorta = @SmtpPorta,CancellaRevisioni = @CancellaRevisioni,CancellaRevisioniBatch = @CancellaRevisioniBatch,BloccaModificheRevisioni = @BloccaModificheRevisioni,SmtpEmailFrom = @SmtpEmailFrom,CodGruppoRicerca = @CodGruppoRicerca,VisualizzaTutteCategorieInRicerca = @VisualizzaTutteCategorieInRicerca,ChiudiFormRicerca = @ChiudiFormRicerca,ControllaValidazioneXml = @ControllaValidazioneXml,AbilitaModicheStatoFE = @AbilitaModicheStatoFE,NumeroGiorniRecuperoEmail = @NumeroGiorniRecuperoEmail,idCategoriaNotifiche = @idCategoriaNotifiche,idCategorieAllegati = @idCategorieAllegati,CodGruppoSuperWF = @CodGruppoSuperWF,AbilitaActiveDirectory = @AbilitaActiveDirectory,urlWsDocEasy = @urlWsDocEasy,AggiornaStatoDocEasyAutomatico = @AggiornaStatoDocEasyAutomatico,MantieniNomeFileOriginaleInRevisione = @MantieniNomeFileOriginaleInRevisione,SicurezzaUtente = @SicurezzaUtente,SicurezzaPassword = @SicurezzaPassword,SicurezzaDominio = @SicurezzaDominio,SicurezzaAbilitata = @SicurezzaAbilitata,AbilitaCreazioneAnteprime = @AbilitaCreazioneAnteprime,CodGruppoProtocollo = @CodGruppoProtocollo,ProduttoSoftware = @ProduttoSoftware,NomeSoftware = @NomeSoftware,AbilitaCheckInOut = @AbilitaCheckInOut,AbilitaCheckInOutFileGrafici = @AbilitaCheckInOutFileGrafici,AbilitaCheckInOutMantieniTipoFile = @AbilitaCheckInOutMantieniTipoFile,CodiceChk = @CodiceChk,ConveritaSicurezza = @ConveritaSicurezza,ConveritaSMTP = @ConveritaSMTP,idCategoriaManuale = @idCategoriaManuale,idCategoriaFePassive = @idCategoriaFePassive,urlWsDocEasyApi = @urlWsDocEasyApi,NumeroGiorniRecuperoEmailFePassive = @NumeroGiorniRecuperoEmailFePassive,VersioneComp = @VersioneComp,idCategoriaNotifichePassive = @idCategoriaNotifichePassive,VersioneCompDb = @VersioneCompDb,urlWsArancia = @urlWsArancia,AggiornaStatoAranciaAutomatico = @AggiornaStatoAranciaAutomatico,DtUltimoPostInfo = @DtUltimoPostInfo,idCategorieAllegatiAutofatture = @idCategorieAllegatiAutofatture WHERE id = @id";
			return cmd;
		}


		/// <summary>
		/// Builds the update through GetUpdateCommand, so Verifica runs first, and returns
		/// ExecuteNonQuery's result.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}


		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter _id;
			if(this._id == null) {
				_id = new SqlParameter("@id", DBNull.Value);
			} else {
				_id = new SqlParameter("@id", this._id);
			}
			_id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(_id);

			// DELETE without FROM is valid T-SQL. With a null id nothing matches under the default
			// ANSI_NULLS setting.
			cmd.CommandText = "DELETE Parametri WHERE id = @id";
			return cmd;
		}


		public int Delete()
		{
			// Executes the delete immediately; the instance's fields and IsNew are left as they
			// were.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}


		/// <summary>
		/// Runs the command immediately. GetSaveCommand makes the same choice but returns the
		/// command unexecuted, which suits callers that batch commands or run them in their own
		/// transaction.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}


		/// <summary>
		/// Returns an unexecuted command with no connection. Verifica runs during this call, so a
		/// length error throws here rather than at execution.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			//verifica se inserire
			if (IsNew == true)
			{
				//inserimento
				return GetInsertCommand();
			}
			else
			{
				//altrimenti modifica
				return GetUpdateCommand();
			}
		}


		/// <summary>
		/// Checks each string field against its column limit; null and empty strings are skipped,
		/// and numbers and dates are not checked. The first field over its limit throws a plain
		/// Exception naming it; for example, SicurezzaAbilitata = "SS" fails because 2 &gt; 1. The
		/// limits are the same ones GetLength returns.
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(_CartellaAppoggioBackupDb))
			{
				if (_CartellaAppoggioBackupDb.Length > 255)
				{
					throw new Exception("Campo CartellaAppoggioBackupDb: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_DestinazioneBackup))
			{
				if (_DestinazioneBackup.Length > 128)
				{
					throw new Exception("Campo DestinazioneBackup: la lunghezza eccede i 128 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_MessaggioAvvenutaIndicizzazione))
			{
				// One-character flags are capped at 1, consistent with the "S"/"N" defaults set in
				// the constructor.
				if (_MessaggioAvvenutaIndicizzazione.Length > 1)
				{
					throw new Exception("Campo MessaggioAvvenutaIndicizzazione: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_PathBaseFileIndicizzati))
			{
				if (_PathBaseFileIndicizzati.Length > 170)
				{
					throw new Exception("Campo PathBaseFileIndicizzati: la lunghezza eccede i 170 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_MessaggioIndicizzazioneNonRiuscita))
			{
				if (_MessaggioIndicizzazioneNonRiuscita.Length > 1)
				{
					throw new Exception("Campo MessaggioIndicizzazioneNonRiuscita: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_Fascicoli_VisibilitaDefault))
			{
				if (_Fascicoli_VisibilitaDefault.Length > 1)
				{
					throw new Exception("Campo Fascicoli_VisibilitaDefault: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_ComprimiFileInArchiviazione))
			{
				if (_ComprimiFileInArchiviazione.Length > 1)
				{
					throw new Exception("Campo ComprimiFileInArchiviazione: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_MessaggioCompressioneNonRiuscita))
			{
				if (_MessaggioCompressioneNonRiuscita.Length > 1)
				{
					throw new Exception("Campo MessaggioCompressioneNonRiuscita: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_FiltroAutomaticoInRicercaInCategoria))
			{
				if (_FiltroAutomaticoInRicercaInCategoria.Length > 1)
				{
					throw new Exception("Campo FiltroAutomaticoInRicercaInCategoria: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_RicercaAutomaticamenteFascicoli))
			{
				if (_RicercaAutomaticamenteFascicoli.Length > 1)
				{
					throw new Exception("Campo RicercaAutomaticamenteFascicoli: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_ValidazioneUtentiBusiness))
			{
				if (_ValidazioneUtentiBusiness.Length > 1)
				{
					throw new Exception("Campo ValidazioneUtentiBusiness: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_CartellaAggiornamenti))
			{
				if (_CartellaAggiornamenti.Length > 255)
				{
					throw new Exception("Campo CartellaAggiornamenti: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AggiornamentiAutomatici))
			{
				if (_AggiornamentiAutomatici.Length > 1)
				{
					throw new Exception("Campo AggiornamentiAutomatici: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SmtpHost))
			{
				if (_SmtpHost.Length > 255)
				{
					throw new Exception("Campo SmtpHost: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SmtpPassword))
			{
				if (_SmtpPassword.Length > 255)
				{
					throw new Exception("Campo SmtpPassword: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SmtpUserName))
			{
				if (_SmtpUserName.Length > 255)
				{
					throw new Exception("Campo SmtpUserName: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SmtpPorta))
			{
				if (_SmtpPorta.Length > 255)
				{
					throw new Exception("Campo SmtpPorta: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_BloccaModificheRevisioni))
			{
				if (_BloccaModificheRevisioni.Length > 1)
				{
					throw new Exception("Campo BloccaModificheRevisioni: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SmtpEmailFrom))
			{
				if (_SmtpEmailFrom.Length > 255)
				{
					throw new Exception("Campo SmtpEmailFrom: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_CodGruppoRicerca))
			{
				if (_CodGruppoRicerca.Length > 50)
				{
					throw new Exception("Campo CodGruppoRicerca: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_VisualizzaTutteCategorieInRicerca))
			{
				if (_VisualizzaTutteCategorieInRicerca.Length > 1)
				{
					throw new Exception("Campo VisualizzaTutteCategorieInRicerca: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_ChiudiFormRicerca))
			{
				if (_ChiudiFormRicerca.Length > 1)
				{
					throw new Exception("Campo ChiudiFormRicerca: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_ControllaValidazioneXml))
			{
				if (_ControllaValidazioneXml.Length > 1)
				{
					throw new Exception("Campo ControllaValidazioneXml: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AbilitaModicheStatoFE))
			{
				if (_AbilitaModicheStatoFE.Length > 1)
				{
					throw new Exception("Campo AbilitaModicheStatoFE: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_CodGruppoSuperWF))
			{
				if (_CodGruppoSuperWF.Length > 50)
				{
					throw new Exception("Campo CodGruppoSuperWF: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AbilitaActiveDirectory))
			{
				if (_AbilitaActiveDirectory.Length > 1)
				{
					throw new Exception("Campo AbilitaActiveDirectory: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_urlWsDocEasy))
			{
				if (_urlWsDocEasy.Length > 255)
				{
					throw new Exception("Campo urlWsDocEasy: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AggiornaStatoDocEasyAutomatico))
			{
				if (_AggiornaStatoDocEasyAutomatico.Length > 1)
				{
					throw new Exception("Campo AggiornaStatoDocEasyAutomatico: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_MantieniNomeFileOriginaleInRevisione))
			{
				if (_MantieniNomeFileOriginaleInRevisione.Length > 1)
				{
					throw new Exception("Campo MantieniNomeFileOriginaleInRevisione: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SicurezzaUtente))
			{
				if (_SicurezzaUtente.Length > 255)
				{
					throw new Exception("Campo SicurezzaUtente: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SicurezzaPassword))
			{
				if (_SicurezzaPassword.Length > 255)
				{
					throw new Exception("Campo SicurezzaPassword: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SicurezzaDominio))
			{
				if (_SicurezzaDominio.Length > 255)
				{
					throw new Exception("Campo SicurezzaDominio: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_SicurezzaAbilitata))
			{
				if (_SicurezzaAbilitata.Length > 1)
				{
					throw new Exception("Campo SicurezzaAbilitata: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AbilitaCreazioneAnteprime))
			{
				if (_AbilitaCreazioneAnteprime.Length > 1)
				{
					throw new Exception("Campo AbilitaCreazioneAnteprime: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_CodGruppoProtocollo))
			{
				if (_CodGruppoProtocollo.Length > 50)
				{
					throw new Exception("Campo CodGruppoProtocollo: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_ProduttoSoftware))
			{
				if (_ProduttoSoftware.Length > 150)
				{
					throw new Exception("Campo ProduttoSoftware: la lunghezza eccede i 150 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_NomeSoftware))
			{
				if (_NomeSoftware.Length > 150)
				{
					throw new Exception("Campo NomeSoftware: la lunghezza eccede i 150 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AbilitaCheckInOut))
			{
				if (_AbilitaCheckInOut.Length > 1)
				{
					throw new Exception("Campo AbilitaCheckInOut: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AbilitaCheckInOutFileGrafici))
			{
				if (_AbilitaCheckInOutFileGrafici.Length > 1)
				{
					throw new Exception("Campo AbilitaCheckInOutFileGrafici: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AbilitaCheckInOutMantieniTipoFile))
			{
				if (_AbilitaCheckInOutMantieniTipoFile.Length > 1)
				{
					throw new Exception("Campo AbilitaCheckInOutMantieniTipoFile: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_CodiceChk))
			{
				// This 100-character cap applies only when a whole row is saved;
				// SetCodiceControllo writes the column directly without it.
				if (_CodiceChk.Length > 100)
				{
					throw new Exception("Campo CodiceChk: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_urlWsDocEasyApi))
			{
				if (_urlWsDocEasyApi.Length > 255)
				{
					throw new Exception("Campo urlWsDocEasyApi: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_urlWsArancia))
			{
				if (_urlWsArancia.Length > 255)
				{
					throw new Exception("Campo urlWsArancia: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_AggiornaStatoAranciaAutomatico))
			{
				if (_AggiornaStatoAranciaAutomatico.Length > 1)
				{
					throw new Exception("Campo AggiornaStatoAranciaAutomatico: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
		}


		/// <summary>
		/// Returns the maximum length of a string column by exact, case-sensitive name; for
		/// example, "SmtpHost" gives 255. Non-string columns such as "TopGriglia", unknown names,
		/// other casings and null all give -1. The values mirror Verifica, so changing one limit
		/// means changing both places.
		/// </summary>
		public static int GetLength(string campo)
		{
			if(campo == "CartellaAppoggioBackupDb") {
				return 255;
			}
			if(campo == "DestinazioneBackup") {
				return 128;
			}
			if(campo == "MessaggioAvvenutaIndicizzazione") {
				return 1;
			}
			if(campo == "PathBaseFileIndicizzati") {
				return 170;
			}
			if(campo == "MessaggioIndicizzazioneNonRiuscita") {
				return 1;
			}
			if(campo == "Fascicoli_VisibilitaDefault") {
				return 1;
			}
			if(campo == "ComprimiFileInArchiviazione") {
				return 1;
			}
			if(campo == "MessaggioCompressioneNonRiuscita") {
				return 1;
			}
			if(campo == "FiltroAutomaticoInRicercaInCategoria") {
				return 1;
			}
			if(campo == "RicercaAutomaticamenteFascicoli") {
				return 1;
			}
			if(campo == "ValidazioneUtentiBusiness") {
				return 1;
			}
			if(campo == "CartellaAggiornamenti") {
				return 255;
			}
			if(campo == "AggiornamentiAutomatici") {
				return 1;
			}
			if(campo == "SmtpHost") {
				return 255;
			}
			if(campo == "SmtpPassword") {
				return 255;
			}
			if(campo == "SmtpUserName") {
				return 255;
			}
			if(campo == "SmtpPorta") {
				return 255;
			}
			if(campo == "BloccaModificheRevisioni") {
				return 1;
			}
			if(campo == "SmtpEmailFrom") {
				return 255;
			}
			if(campo == "CodGruppoRicerca") {
				return 50;
			}
			if(campo == "VisualizzaTutteCategorieInRicerca") {
				return 1;
			}
			if(campo == "ChiudiFormRicerca") {
				return 1;
			}
			if(campo == "ControllaValidazioneXml") {
				return 1;
			}
			if(campo == "AbilitaModicheStatoFE") {
				return 1;
			}
			if(campo == "CodGruppoSuperWF") {
				return 50;
			}
			if(campo == "AbilitaActiveDirectory") {
				return 1;
			}
			if(campo == "urlWsDocEasy") {
				return 255;
			}
			if(campo == "AggiornaStatoDocEasyAutomatico") {
				return 1;
			}
			if(campo == "MantieniNomeFileOriginaleInRevisione") {
				return 1;
			}
			if(campo == "SicurezzaUtente") {
				return 255;
			}
			if(campo == "SicurezzaPassword") {
				return 255;
			}
			if(campo == "SicurezzaDominio") {
				return 255;
			}
			if(campo == "SicurezzaAbilitata") {
				return 1;
			}
			if(campo == "AbilitaCreazioneAnteprime") {
				return 1;
			}
			if(campo == "CodGruppoProtocollo") {
				return 50;
			}
			if(campo == "ProduttoSoftware") {
				return 150;
			}
			if(campo == "NomeSoftware") {
				return 150;
			}
			if(campo == "AbilitaCheckInOut") {
				return 1;
			}
			if(campo == "AbilitaCheckInOutFileGrafici") {
				return 1;
			}
			if(campo == "AbilitaCheckInOutMantieniTipoFile") {
				return 1;
			}
			if(campo == "CodiceChk") {
				return 100;
			}
			if(campo == "urlWsDocEasyApi") {
				return 255;
			}
			if(campo == "urlWsArancia") {
				return 255;
			}
			if(campo == "AggiornaStatoAranciaAutomatico") {
				return 1;
			}
			// -1 is the answer for any name without a known length limit.
			return -1;
		}

		#endregion
	}
}
