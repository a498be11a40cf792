/*
 * Describes to the generic EntityQuery how to read the Parametri table. It sets the SELECT text to
 * start from, a top-1 variant and a map from each column name to its SqlDbType. GetCollection and
 * GetCollectionPaged take the command the base builds and hand it to Parametri.GetByDataReader,
 * which turns the rows into a Parametri_Collection. The Columns constants repeat the map's names,
 * so callers can name columns without literal strings.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns Parametri objects.
	/// </summary>
	public class Parametri_Query : EntityQuery
	{
		public Parametri_Query()
		{
			// The table is wrapped in a derived table aliased Parametri, so text added after this
			// still refers to one source named Parametri.
			this.select = "SELECT * FROM (SELECT * FROM Parametri) AS Parametri";
			// Same shape with TOP 1 inside the subquery. No ORDER BY is given, so which row comes
			// first depends on the database.
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Parametri) AS Parametri";
			// Pairs each column name with its SQL type. A name must match the table column as
			// written and the matching constant in Columns.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			// Names are kept as the table spells them; id and instid are lowercase here and in
			// Columns.
			columnCollectionSqldbtype.Add("id", SqlDbType.Int);
			// Versione is the only Decimal column in the map.
			columnCollectionSqldbtype.Add("Versione", SqlDbType.Decimal);
			columnCollectionSqldbtype.Add("instid", SqlDbType.Int);
			columnCollectionSqldbtype.Add("IdRicercaEstesa", SqlDbType.Int);
			// Text settings, including the ones named Abilita..., Aggiorna... or Sicurezza..., are
			// all mapped as NVarChar, not as bit.
			columnCollectionSqldbtype.Add("CartellaAppoggioBackupDb", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("DestinazioneBackup", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("MessaggioAvvenutaIndicizzazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("PathBaseFileIndicizzati", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("MessaggioIndicizzazioneNonRiuscita", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Fascicoli_VisibilitaDefault", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("MaxFileIndicizzatiSuCartella", SqlDbType.Int);
			columnCollectionSqldbtype.Add("ComprimiFileInArchiviazione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SogliaCompressione", SqlDbType.Int);
			columnCollectionSqldbtype.Add("MessaggioCompressioneNonRiuscita", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FiltroAutomaticoInRicercaInCategoria", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("RicercaAutomaticamenteFascicoli", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ValidazioneUtentiBusiness", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaAggiornamenti", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AggiornamentiAutomatici", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("TopGriglia", SqlDbType.Int);
			columnCollectionSqldbtype.Add("SmtpHost", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SmtpPassword", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SmtpUserName", SqlDbType.NVarChar);
			// SmtpPorta is NVarChar, not Int, so the port travels as text.
			columnCollectionSqldbtype.Add("SmtpPorta", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CancellaRevisioni", SqlDbType.Int);
			columnCollectionSqldbtype.Add("CancellaRevisioniBatch", SqlDbType.Int);
			columnCollectionSqldbtype.Add("BloccaModificheRevisioni", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SmtpEmailFrom", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodGruppoRicerca", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("VisualizzaTutteCategorieInRicerca", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ChiudiFormRicerca", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ControllaValidazioneXml", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AbilitaModicheStatoFE", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NumeroGiorniRecuperoEmail", SqlDbType.Int);
			// The category ids named idCategoria... and idCategorie... are all Int.
			columnCollectionSqldbtype.Add("idCategoriaNotifiche", SqlDbType.Int);
			columnCollectionSqldbtype.Add("idCategorieAllegati", SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodGruppoSuperWF", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AbilitaActiveDirectory", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("urlWsDocEasy", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AggiornaStatoDocEasyAutomatico", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("MantieniNomeFileOriginaleInRevisione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SicurezzaUtente", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SicurezzaPassword", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SicurezzaDominio", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SicurezzaAbilitata", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AbilitaCreazioneAnteprime", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodGruppoProtocollo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("ProduttoSoftware", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NomeSoftware", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AbilitaCheckInOut", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AbilitaCheckInOutFileGrafici", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AbilitaCheckInOutMantieniTipoFile", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodiceChk", SqlDbType.NVarChar);
			// ConveritaSicurezza and ConveritaSMTP are Int, like Mail_Parametri.Converita.
			columnCollectionSqldbtype.Add("ConveritaSicurezza", SqlDbType.Int);
			columnCollectionSqldbtype.Add("ConveritaSMTP", SqlDbType.Int);
			columnCollectionSqldbtype.Add("idCategoriaManuale", SqlDbType.Int);
			columnCollectionSqldbtype.Add("idCategoriaFePassive", SqlDbType.Int);
			columnCollectionSqldbtype.Add("urlWsDocEasyApi", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NumeroGiorniRecuperoEmailFePassive", SqlDbType.Int);
			// VersioneComp and VersioneCompDb are Int, while Versione above is Decimal.
			columnCollectionSqldbtype.Add("VersioneComp", SqlDbType.Int);
			columnCollectionSqldbtype.Add("idCategoriaNotifichePassive", SqlDbType.Int);
			columnCollectionSqldbtype.Add("VersioneCompDb", SqlDbType.Int);
			columnCollectionSqldbtype.Add("urlWsArancia", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AggiornaStatoAranciaAutomatico", SqlDbType.NVarChar);
			// DtUltimoPostInfo is the only DateTime; its _Str twin below is mapped as NVarChar
			// text.
			columnCollectionSqldbtype.Add("DtUltimoPostInfo", SqlDbType.DateTime);
			columnCollectionSqldbtype.Add("DtUltimoPostInfo_Str", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("idCategorieAllegatiAutofatture", SqlDbType.Int);
			// Assigned only once the map is complete; the local variable serves just to build it.
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		/// <summary>
		/// One constant per mapped column: the same 67 names in the same order as the map above. A
		/// new column needs an entry in both places.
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
			public const string DtUltimoPostInfo_Str = "DtUltimoPostInfo_Str";
			public const string idCategorieAllegatiAutofatture = "idCategorieAllegatiAutofatture";
		}

		public Parametri_Collection GetCollection()
		{
			// Takes the command from the base's GetSqlCommand and maps its reader into a
			// Parametri_Collection.
			return Parametri.GetByDataReader(this.GetSqlCommand());
		}

		public Parametri_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// numPagina may be null. All three values go unchanged to GetSqlCommandPaged, and its
			// command is mapped like GetCollection's.
			return Parametri.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
