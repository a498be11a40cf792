/*
 * Maps rows of the AS_Lotti_Testata table to objects whose nullable fields mirror the columns, and
 * gathers static queries and maintenance routines for those rows and for linked tables. Rows
 * arrive in one of two ways: GetByDataReader converts each reader row with GetByReaderRow, and
 * GetBySerialization deserializes XML built by SQL Server; both mark their results as not new.
 * Writes run Verifica and AddParameters inside GetInsertCommand or GetUpdateCommand, and Save
 * picks between the two from IsNew. Most lookups build an AS_Lotti_Testata_Query, while others
 * send SQL through TnetSql, and SpezzaLotto splits one lotto into several. The Columns constants
 * double as the whitelist that GetOrderBy checks against.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
namespace Lanveren.Model.DB
{
	/// <summary>
	/// Description of AS_Lotti_Testata.
	/// </summary>
	public class AS_Lotti_Testata :EntityGeneric
	{
	    #region Campi Privati
        /// <summary>
        /// Primary key of the row. The UPDATE and DELETE commands match on it, and the INSERT
        /// writes it explicitly, so it has to be set before Insert. The constructor leaves it null.
        /// </summary>
        private int? _Codice;
        private string _CodiceDitta;
        private string _CodDescrittivo;
        private int? _TipoDocumento;
        private string _ClasseRaggruppamento;
        /// <summary>
        /// Single-character state code, held to one character by Verifica. The constructor sets
        /// "A", and the queries in this class compare it with 'A', 'C' and 'F':
        /// CheckLottoApertoValido looks for 'A', for example, and GetPrecedente for 'C' or 'F'.
        /// </summary>
        private string _Stato;
        private DateTime? _DataCreazione;
        private DateTime? _DataChiusura;
        private DateTime? _DataFirma;
        /// <summary>
        /// InizioProgressivo, FineProgressivo and their date counterparts bound the progressive
        /// range of the lotto. bGetLottoAntecedente compares one lotto's Fine values with another's
        /// Inizio values, and SpezzaLotto rewrites all four for each lotto it creates.
        /// </summary>
        private int? _InizioProgressivo;
        private int? _FineProgressivo;
        private DateTime? _InizioProgressivoData;
        private DateTime? _FineProgressivoData;
        /// <summary>
        /// ValoreCampoRottura and ValoreCampoRottura2 take part in the grouping.
        /// bGetLottoAntecedente requires them to be equal in its first query and different in its
        /// fallback, and GetPrecedente and GetSuccessivo can add them as equality filters.
        /// </summary>
        private string _ValoreCampoRottura;
        private string _CodSupportoArchiviazioneMassa;
        private string _Note;
        private string _ValoreCampoRottura2;
        private string _SaltaControlliProgrConAltriLotti;
        private string _NomeXmlPerInvioAPostel;
        private string _RespintoDaPostel;
        private short? _AnnoImpostaZalveNix;
        private string _CodiceAnagraficaDittaZalveNix;
        private string _StatoDocEasy;
        private string _ScartiDocEasy;
        private string _SaltaControlliProgrInLotto;
        private string _Storicizzato;
        private string _CodiceBackup;
        private string _PDV_Codice;
        private string _PDV_VersioneSoftware;
        private string _PDV_ProduttoreSoftware;
        private DateTime? _PDV_DataCreazione;
        private string _PDV_Stato;
        private string _PDV_utente;
        private string _PDV_Produttore_Nome;
        private string _PDV_Produttore_CodFiscale;
        private string _PDV_Destinatario_Nome;
        private string _PDV_Destinatario_CodFiscale;
        private string _PDA_Codice;
        private string _PDA_VersioneSoftware;
        private string _PDA_ProduttoreSoftware;
        private DateTime? _PDA_DataCreazione;
        private string _PDA_Stato;
        private string _PDA_utente;
        private string _PDA_ResponsabileConservazione_Nome;
        private string _PDA_PDA_ResponsabileConservazione_CodFiscale;
        private string _SaltaControlliFirmaValida;
        private DateTime? _DataUltimaVerificaIntegrita;
        private DateTime? _DataUltimaModifica;
        private int? _ID_LavorazioneFenberia;
        private string _StatoFenberia;
        private string _RdVFenberia;
        private string _NomePacchettoVersamentoArancia;
        private string _NomeRapportoVersamentoArancia;
        private string _StatoArancia;
        private string _RdVArancia;
        private string _PDA_Versione;
        private string _PDA_ID;
        private string _PDA_NomeFilePIndex;
        /// <summary>
        /// Decides between INSERT and UPDATE in Save and GetSaveCommand. It is true after the
        /// constructor, and GetByReaderRow and both GetBySerialization overloads set it to false.
        /// It is not a table column, so it has no SQL parameter and no entry in Columns.
        /// </summary>
        private bool _IsNew;
	    #endregion
		#region Property Pubbliche
		public int? Codice
	    {
			get { return _Codice; }
			set { _Codice = value; }
		}
		public string CodiceDitta
	    {
			get { return _CodiceDitta; }
			set { _CodiceDitta = value; }
		}
		public string CodDescrittivo
	    {
			get { return _CodDescrittivo; }
			set { _CodDescrittivo = value; }
		}
		public int? TipoDocumento
	    {
			get { return _TipoDocumento; }
			set { _TipoDocumento = value; }
		}
		public string ClasseRaggruppamento
	    {
			get { return _ClasseRaggruppamento; }
			set { _ClasseRaggruppamento = value; }
		}
		public string Stato
	    {
			get { return _Stato; }
			set { _Stato = value; }
		}
		public DateTime? DataCreazione
	    {
			get { return _DataCreazione; }
			set { _DataCreazione = value; }
		}
		/// <summary>
		/// Text view of DataCreazione. Reading formats through TnetConvert.ToDataString and writing
		/// parses through TnetConvert.ToDatetimeOrNull, so TnetConvert decides the text format and
		/// what happens to unparseable input. The other _Str properties follow the same pattern,
		/// and their names are listed in ColumnsFix.
		/// </summary>
		public string DataCreazione_Str
        {
			get{ return TnetConvert.ToDataString(_DataCreazione); }
			set{ _DataCreazione = TnetConvert.ToDatetimeOrNull(value); }
		}
		public DateTime? DataChiusura
	    {
			get { return _DataChiusura; }
			set { _DataChiusura = value; }
		}
		public string DataChiusura_Str
        {
			get{ return TnetConvert.ToDataString(_DataChiusura); }
			set{ _DataChiusura = TnetConvert.ToDatetimeOrNull(value); }
		}
		public DateTime? DataFirma
	    {
			get { return _DataFirma; }
			set { _DataFirma = value; }
		}
		public string DataFirma_Str
        {
			get{ return TnetConvert.ToDataString(_DataFirma); }
			set{ _DataFirma = TnetConvert.ToDatetimeOrNull(value); }
		}
		public int? InizioProgressivo
	    {
			get { return _InizioProgressivo; }
			set { _InizioProgressivo = value; }
		}
		public int? FineProgressivo
	    {
			get { return _FineProgressivo; }
			set { _FineProgressivo = value; }
		}
		public DateTime? InizioProgressivoData
	    {
			get { return _InizioProgressivoData; }
			set { _InizioProgressivoData = value; }
		}
		public string InizioProgressivoData_Str
        {
			get{ return TnetConvert.ToDataString(_InizioProgressivoData); }
			set{ _InizioProgressivoData = TnetConvert.ToDatetimeOrNull(value); }
		}
		public DateTime? FineProgressivoData
	    {
			get { return _FineProgressivoData; }
			set { _FineProgressivoData = value; }
		}
		public string FineProgressivoData_Str
        {
			get{ return TnetConvert.ToDataString(_FineProgressivoData); }
			set{ _FineProgressivoData = TnetConvert.ToDatetimeOrNull(value); }
		}
		public string ValoreCampoRottura
	    {
			get { return _ValoreCampoRottura; }
			set { _ValoreCampoRottura = value; }
		}
		public string CodSupportoArchiviazioneMassa
	    {
			get { return _CodSupportoArchiviazioneMassa; }
			set { _CodSupportoArchiviazioneMassa = value; }
		}
		public string Note
	    {
			get { return _Note; }
			set { _Note = value; }
		}
		public string ValoreCampoRottura2
	    {
			get { return _ValoreCampoRottura2; }
			set { _ValoreCampoRottura2 = value; }
		}
		public string SaltaControlliProgrConAltriLotti
	    {
			get { return _SaltaControlliProgrConAltriLotti; }
			set { _SaltaControlliProgrConAltriLotti = value; }
		}
		public string NomeXmlPerInvioAPostel
	    {
			get { return _NomeXmlPerInvioAPostel; }
			set { _NomeXmlPerInvioAPostel = value; }
		}
		public string RespintoDaPostel
	    {
			get { return _RespintoDaPostel; }
			set { _RespintoDaPostel = value; }
		}
		public short? AnnoImpostaZalveNix
	    {
			get { return _AnnoImpostaZalveNix; }
			set { _AnnoImpostaZalveNix = value; }
		}
		public string CodiceAnagraficaDittaZalveNix
	    {
			get { return _CodiceAnagraficaDittaZalveNix; }
			set { _CodiceAnagraficaDittaZalveNix = value; }
		}
		public string StatoDocEasy
	    {
			get { return _StatoDocEasy; }
			set { _StatoDocEasy = value; }
		}
		public string ScartiDocEasy
	    {
			get { return _ScartiDocEasy; }
			set { _ScartiDocEasy = value; }
		}
		public string SaltaControlliProgrInLotto
	    {
			get { return _SaltaControlliProgrInLotto; }
			set { _SaltaControlliProgrInLotto = value; }
		}
		public string Storicizzato
	    {
			get { return _Storicizzato; }
			set { _Storicizzato = value; }
		}
		public string CodiceBackup
	    {
			get { return _CodiceBackup; }
			set { _CodiceBackup = value; }
		}
		public string PDV_Codice
	    {
			get { return _PDV_Codice; }
			set { _PDV_Codice = value; }
		}
		public string PDV_VersioneSoftware
	    {
			get { return _PDV_VersioneSoftware; }
			set { _PDV_VersioneSoftware = value; }
		}
		public string PDV_ProduttoreSoftware
	    {
			get { return _PDV_ProduttoreSoftware; }
			set { _PDV_ProduttoreSoftware = value; }
		}
		public DateTime? PDV_DataCreazione
	    {
			get { return _PDV_DataCreazione; }
			set { _PDV_DataCreazione = value; }
		}
		public string PDV_DataCreazione_Str
        {
			get{ return TnetConvert.ToDataString(_PDV_DataCreazione); }
			set{ _PDV_DataCreazione = TnetConvert.ToDatetimeOrNull(value); }
		}
		public string PDV_Stato
	    {
			get { return _PDV_Stato; }
			set { _PDV_Stato = value; }
		}
		public string PDV_utente
	    {
			get { return _PDV_utente; }
			set { _PDV_utente = value; }
		}
		public string PDV_Produttore_Nome
	    {
			get { return _PDV_Produttore_Nome; }
			set { _PDV_Produttore_Nome = value; }
		}
		public string PDV_Produttore_CodFiscale
	    {
			get { return _PDV_Produttore_CodFiscale; }
			set { _PDV_Produttore_CodFiscale = value; }
		}
		public string PDV_Destinatario_Nome
	    {
			get { return _PDV_Destinatario_Nome; }
			set { _PDV_Destinatario_Nome = value; }
		}
		public string PDV_Destinatario_CodFiscale
	    {
			get { return _PDV_Destinatario_CodFiscale; }
			set { _PDV_Destinatario_CodFiscale = value; }
		}
		public string PDA_Codice
	    {
			get { return _PDA_Codice; }
			set { _PDA_Codice = value; }
		}
		public string PDA_VersioneSoftware
	    {
			get { return _PDA_VersioneSoftware; }
			set { _PDA_VersioneSoftware = value; }
		}
		public string PDA_ProduttoreSoftware
	    {
			get { return _PDA_ProduttoreSoftware; }
			set { _PDA_ProduttoreSoftware = value; }
		}
		public DateTime? PDA_DataCreazione
	    {
			get { return _PDA_DataCreazione; }
			set { _PDA_DataCreazione = value; }
		}
		public string PDA_DataCreazione_Str
        {
			get{ return TnetConvert.ToDataString(_PDA_DataCreazione); }
			set{ _PDA_DataCreazione = TnetConvert.ToDatetimeOrNull(value); }
		}
		public string PDA_Stato
	    {
			get { return _PDA_Stato; }
			set { _PDA_Stato = value; }
		}
		public string PDA_utente
	    {
			get { return _PDA_utente; }
			set { _PDA_utente = value; }
		}
		public string PDA_ResponsabileConservazione_Nome
	    {
			get { return _PDA_ResponsabileConservazione_Nome; }
			set { _PDA_ResponsabileConservazione_Nome = value; }
		}
		/// <summary>
		/// The doubled PDA_ prefix is also the column and parameter name in the INSERT, the UPDATE,
		/// Verifica, GetLength and Columns, so renaming the property alone would leave those out of
		/// step.
		/// </summary>
		public string PDA_PDA_ResponsabileConservazione_CodFiscale
	    {
			get { return _PDA_PDA_ResponsabileConservazione_CodFiscale; }
			set { _PDA_PDA_ResponsabileConservazione_CodFiscale = value; }
		}
		public string SaltaControlliFirmaValida
	    {
			get { return _SaltaControlliFirmaValida; }
			set { _SaltaControlliFirmaValida = value; }
		}
		public DateTime? DataUltimaVerificaIntegrita
	    {
			get { return _DataUltimaVerificaIntegrita; }
			set { _DataUltimaVerificaIntegrita = value; }
		}
		public string DataUltimaVerificaIntegrita_Str
        {
			get{ return TnetConvert.ToDataString(_DataUltimaVerificaIntegrita); }
			set{ _DataUltimaVerificaIntegrita = TnetConvert.ToDatetimeOrNull(value); }
		}
		public DateTime? DataUltimaModifica
	    {
			get { return _DataUltimaModifica; }
			set { _DataUltimaModifica = value; }
		}
		public string DataUltimaModifica_Str
        {
			get{ return TnetConvert.ToDataString(_DataUltimaModifica); }
			set{ _DataUltimaModifica = TnetConvert.ToDatetimeOrNull(value); }
		}
		public int? ID_LavorazioneFenberia
	    {
			get { return _ID_LavorazioneFenberia; }
			set { _ID_LavorazioneFenberia = value; }
		}
		public string StatoFenberia
	    {
			get { return _StatoFenberia; }
			set { _StatoFenberia = value; }
		}
		public string RdVFenberia
	    {
			get { return _RdVFenberia; }
			set { _RdVFenberia = value; }
		}
		public string NomePacchettoVersamentoArancia
	    {
			get { return _NomePacchettoVersamentoArancia; }
			set { _NomePacchettoVersamentoArancia = value; }
		}
		public string NomeRapportoVersamentoArancia
	    {
			get { return _NomeRapportoVersamentoArancia; }
			set { _NomeRapportoVersamentoArancia = value; }
		}
		public string StatoArancia
	    {
			get { return _StatoArancia; }
			set { _StatoArancia = value; }
		}
		public string RdVArancia
	    {
			get { return _RdVArancia; }
			set { _RdVArancia = value; }
		}
		public string PDA_Versione
	    {
			get { return _PDA_Versione; }
			set { _PDA_Versione = value; }
		}
		public string PDA_ID
	    {
			get { return _PDA_ID; }
			set { _PDA_ID = value; }
		}
		public string PDA_NomeFilePIndex
	    {
			get { return _PDA_NomeFilePIndex; }
			set { _PDA_NomeFilePIndex = value; }
		}
		/*
	    Metodi NN (torna il campo se valorizzato, 
	    altrimenti torna il valore di default
	    associato al tipo del campo.
	    Richiede using System;
	    */
	    public int NN_Codice
	    {
		   // The nullable value is boxed before Convert.ToInt32, and a null box converts to 0, so
		   // a missing Codice yields 0 without reaching the catch. The catch also returns 0, for
		   // any exception. The other int and short NN_ properties work the same way.
		   get { try{ return Convert.ToInt32(_Codice);}catch{return 0;}}
	    }
	    public int NN_TipoDocumento
	    {
		   get { try{ return Convert.ToInt32(_TipoDocumento);}catch{return 0;}}
	    }
	    public DateTime NN_DataCreazione
	    {
		   // A null DataCreazione boxes to null, and Convert.ToDateTime turns that into
		   // DateTime.MinValue, the default value of DateTime. The catch that returns the
		   // year-1900 value is reached only if the conversion throws. The other DateTime NN_
		   // properties behave the same way.
		   get { try{ return Convert.ToDateTime(_DataCreazione);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public DateTime NN_DataChiusura
	    {
		   get { try{ return Convert.ToDateTime(_DataChiusura);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public DateTime NN_DataFirma
	    {
		   get { try{ return Convert.ToDateTime(_DataFirma);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public int NN_InizioProgressivo
	    {
		   get { try{ return Convert.ToInt32(_InizioProgressivo);}catch{return 0;}}
	    }
	    public int NN_FineProgressivo
	    {
		   get { try{ return Convert.ToInt32(_FineProgressivo);}catch{return 0;}}
	    }
	    public DateTime NN_InizioProgressivoData
	    {
		   get { try{ return Convert.ToDateTime(_InizioProgressivoData);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public DateTime NN_FineProgressivoData
	    {
		   get { try{ return Convert.ToDateTime(_FineProgressivoData);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public short NN_AnnoImpostaZalveNix
	    {
		   get { try{ return Convert.ToInt16(_AnnoImpostaZalveNix);}catch{return 0;}}
	    }
	    public DateTime NN_PDV_DataCreazione
	    {
		   get { try{ return Convert.ToDateTime(_PDV_DataCreazione);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public DateTime NN_PDA_DataCreazione
	    {
		   get { try{ return Convert.ToDateTime(_PDA_DataCreazione);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public DateTime NN_DataUltimaVerificaIntegrita
	    {
		   get { try{ return Convert.ToDateTime(_DataUltimaVerificaIntegrita);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public DateTime NN_DataUltimaModifica
	    {
		   get { try{ return Convert.ToDateTime(_DataUltimaModifica);}catch{return new System.DateTime(1900,1,1);}}
	    }
	    public int NN_ID_LavorazioneFenberia
	    {
		   get { try{ return Convert.ToInt32(_ID_LavorazioneFenberia);}catch{return 0;}}
	    }
	    public bool IsNew 
		{
			get { return _IsNew; }
			set { _IsNew = value;}
		}
		#endregion
		#region Costruttori
		/// <summary>
		/// Leaves the object marked as new, with Codice, DataChiusura, DataFirma and the PDV_/PDA_
		/// dates null. Most other fields get defaults: empty strings, zero counters and "N" flags.
		/// GetByReaderRow assigns only non-null values, so these defaults also survive in loaded
		/// objects wherever the matching column is NULL.
		/// </summary>
		public AS_Lotti_Testata()
		{
			_IsNew =true;
		    _CodiceDitta = "";
		    _CodDescrittivo = "";
		    _TipoDocumento = 0;
		    _ClasseRaggruppamento = "";
		    _Stato = "A";
		    // Parsed with the it-IT culture, which reads day first. Because day and month are both
		    // 01, the result is the same under either order. InizioProgressivoData and
		    // FineProgressivoData get the same value, so a new entity carries this sentinel rather
		    // than null in those three dates.
		    _DataCreazione = System.DateTime.Parse("01/01/1900", 
		            new System.Globalization.CultureInfo("it-IT", false));
		    _InizioProgressivo = 0;
		    _FineProgressivo = 0;
		    _InizioProgressivoData = System.DateTime.Parse("01/01/1900", 
		            new System.Globalization.CultureInfo("it-IT", false));
		    _FineProgressivoData = System.DateTime.Parse("01/01/1900", 
		            new System.Globalization.CultureInfo("it-IT", false));
		    _ValoreCampoRottura = "";
		    _CodSupportoArchiviazioneMassa = "";
		    _Note = "";
		    _ValoreCampoRottura2 = "";
		    // The flag fields start at "N", and Verifica caps each of them at one character.
		    _SaltaControlliProgrConAltriLotti = "N";
		    _NomeXmlPerInvioAPostel = "";
		    _RespintoDaPostel = "N";
		    _AnnoImpostaZalveNix = 0;
		    _CodiceAnagraficaDittaZalveNix = "";
		    _SaltaControlliProgrInLotto = "N";
		    _Storicizzato = "N";
		    _CodiceBackup = "";	    
		    _SaltaControlliFirmaValida = "N";	    
		    _PDA_Versione = "";	    
		    _PDA_ID = "";	    
		    _PDA_NomeFilePIndex = "";	    
		}
		/*Ritorna una lista di oggetti AS_Lotti_Testata * 
		La lista è creata tramite Serializzazione delle proprietà pubbliche.
		Richiede using System.Collection.Generic.Lis<AS_Lotti_Testata>;
		*/
		public static List<AS_Lotti_Testata> GetBySerialization(string sql)
		{
			// Wraps the text in a new SqlCommand that has no parameters, so the SQL must be
			// complete on its own. Use the SqlCommand overload to pass parameters.
			return GetBySerialization(new SqlCommand(sql));
		}
		/// <summary>
		/// Turns any SELECT into a single XML string. The caller's query becomes a subquery with
		/// FOR XML RAW('AS_Lotti_Testata'), ELEMENTS, so each row becomes an AS_Lotti_Testata
		/// element with one child per non-null column, named after the column or its alias. The
		/// outer SELECT adds an ArrayOfAS_Lotti_Testata root, the name XmlSerializer uses for a
		/// list of this type. The command text is overwritten in place and the parameters are kept,
		/// so the same SqlCommand no longer holds the original query afterwards.
		/// </summary>
		public static List<AS_Lotti_Testata> GetBySerialization(SqlCommand cmd)
		{
			// When there are no rows, the FOR XML subquery yields NULL. ISNULL turns that into an
			// empty string, which leaves just the root element, an empty list rather than a NULL
			// result.
			string sqlarray = @"SELECT '<ArrayOfAS_Lotti_Testata>'
											 + ISNULL((" + cmd.CommandText + @" FOR XML RAW ('AS_Lotti_Testata'), ELEMENTS), '') 
											 + '</ArrayOfAS_Lotti_Testata>' array";
			cmd.CommandText = sqlarray;
			string resultXmlString = Convert.ToString(TnetSql.ExecuteScalar(cmd));
			List<AS_Lotti_Testata> lst = (List<AS_Lotti_Testata>)TnetByteArray.StringToObject(typeof(List<AS_Lotti_Testata>), resultXmlString);
			// Rows read from the database must update rather than insert when saved, so every item
			// is flagged as existing.
			lst.ForEach(a => a.IsNew = false);
			return lst;
		}
		public static List<AS_Lotti_Testata> GetBySerializationNoTimeout(string sql)
		{
			return GetBySerializationNoTimeout(new SqlCommand(sql));
		}
		/// <summary>
		/// Same wrapping and flagging as GetBySerialization. The only difference is the TnetSql
		/// call used to run the scalar query.
		/// </summary>
		public static List<AS_Lotti_Testata> GetBySerializationNoTimeout(SqlCommand cmd)
		{
			string sqlarray = @"SELECT '<ArrayOfAS_Lotti_Testata>'
											 + ISNULL((" + cmd.CommandText + @" FOR XML RAW ('AS_Lotti_Testata'), ELEMENTS), '') 
											 + '</ArrayOfAS_Lotti_Testata>' array";
			cmd.CommandText = sqlarray;
			string resultXmlString = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
			List<AS_Lotti_Testata> lst = (List<AS_Lotti_Testata>)TnetByteArray.StringToObject(typeof(List<AS_Lotti_Testata>), resultXmlString);
			lst.ForEach(a => a.IsNew = false);
			return lst;
		}
		/// <summary>
		/// Builds one entity from the reader's current row. A property is assigned only when its
		/// column is not DBNull, so a NULL column keeps the constructor default: a NULL Stato reads
		/// back as "A", a NULL Note as "", and a NULL DataChiusura as null. Every column is read by
		/// name, so the reader must expose all of them; if a query selects fewer columns, the
		/// indexer throws IndexOutOfRangeException. The caller positions the reader with Read().
		/// </summary>
		private static AS_Lotti_Testata GetByReaderRow(SqlDataReader rd)
		{
			AS_Lotti_Testata entity = new AS_Lotti_Testata();
			#region Codice
			if(rd["Codice"] != DBNull.Value)
			{ 
			    // Convert.ToInt32 accepts any numeric column type, so a bigint or decimal value
			    // still converts as long as it fits in an int. A value that does not fit throws
			    // OverflowException.
			    entity.Codice = Convert.ToInt32(rd["Codice"]);
			}
			#endregion
			#region CodiceDitta
			if(rd["CodiceDitta"] != DBNull.Value)
			{ 
				entity.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			}
			#endregion
			#region CodDescrittivo
			if(rd["CodDescrittivo"] != DBNull.Value)
			{ 
				entity.CodDescrittivo = Convert.ToString(rd["CodDescrittivo"]);
			}
			#endregion
			#region TipoDocumento
			if(rd["TipoDocumento"] != DBNull.Value)
			{ 
			    entity.TipoDocumento = Convert.ToInt32(rd["TipoDocumento"]);
			}
			#endregion
			#region ClasseRaggruppamento
			if(rd["ClasseRaggruppamento"] != DBNull.Value)
			{ 
				entity.ClasseRaggruppamento = Convert.ToString(rd["ClasseRaggruppamento"]);
			}
			#endregion
			#region Stato
			if(rd["Stato"] != DBNull.Value)
			{ 
				entity.Stato = Convert.ToString(rd["Stato"]);
			}
			#endregion
			#region DataCreazione
			if(rd["DataCreazione"] != DBNull.Value)
			{ 
			    entity.DataCreazione = Convert.ToDateTime(rd["DataCreazione"]);
			}
			#endregion
			#region DataChiusura
			if(rd["DataChiusura"] != DBNull.Value)
			{ 
			    entity.DataChiusura = Convert.ToDateTime(rd["DataChiusura"]);
			}
			#endregion
			#region DataFirma
			if(rd["DataFirma"] != DBNull.Value)
			{ 
			    entity.DataFirma = Convert.ToDateTime(rd["DataFirma"]);
			}
			#endregion
			#region InizioProgressivo
			if(rd["InizioProgressivo"] != DBNull.Value)
			{ 
			    entity.InizioProgressivo = Convert.ToInt32(rd["InizioProgressivo"]);
			}
			#endregion
			#region FineProgressivo
			if(rd["FineProgressivo"] != DBNull.Value)
			{ 
			    entity.FineProgressivo = Convert.ToInt32(rd["FineProgressivo"]);
			}
			#endregion
			#region InizioProgressivoData
			if(rd["InizioProgressivoData"] != DBNull.Value)
			{ 
			    entity.InizioProgressivoData = Convert.ToDateTime(rd["InizioProgressivoData"]);
			}
			#endregion
			#region FineProgressivoData
			if(rd["FineProgressivoData"] != DBNull.Value)
			{ 
			    entity.FineProgressivoData = Convert.ToDateTime(rd["FineProgressivoData"]);
			}
			#endregion
			#region ValoreCampoRottura
			if(rd["ValoreCampoRottura"] != DBNull.Value)
			{ 
				entity.ValoreCampoRottura = Convert.ToString(rd["ValoreCampoRottura"]);
			}
			#endregion
			#region CodSupportoArchiviazioneMassa
			if(rd["CodSupportoArchiviazioneMassa"] != DBNull.Value)
			{ 
				entity.CodSupportoArchiviazioneMassa = Convert.ToString(rd["CodSupportoArchiviazioneMassa"]);
			}
			#endregion
			#region Note
			if(rd["Note"] != DBNull.Value)
			{ 
				entity.Note = Convert.ToString(rd["Note"]);
			}
			#endregion
			#region ValoreCampoRottura2
			if(rd["ValoreCampoRottura2"] != DBNull.Value)
			{ 
				entity.ValoreCampoRottura2 = Convert.ToString(rd["ValoreCampoRottura2"]);
			}
			#endregion
			#region SaltaControlliProgrConAltriLotti
			if(rd["SaltaControlliProgrConAltriLotti"] != DBNull.Value)
			{ 
				entity.SaltaControlliProgrConAltriLotti = Convert.ToString(rd["SaltaControlliProgrConAltriLotti"]);
			}
			#endregion
			#region NomeXmlPerInvioAPostel
			if(rd["NomeXmlPerInvioAPostel"] != DBNull.Value)
			{ 
				entity.NomeXmlPerInvioAPostel = Convert.ToString(rd["NomeXmlPerInvioAPostel"]);
			}
			#endregion
			#region RespintoDaPostel
			if(rd["RespintoDaPostel"] != DBNull.Value)
			{ 
				entity.RespintoDaPostel = Convert.ToString(rd["RespintoDaPostel"]);
			}
			#endregion
			#region AnnoImpostaZalveNix
			// AnnoImpostaZalveNix is a short in the entity, so the stored value must fit in Int16,
			// which means at most 32767.
			if(rd["AnnoImpostaZalveNix"] != DBNull.Value)
			{ 
			    entity.AnnoImpostaZalveNix = Convert.ToInt16(rd["AnnoImpostaZalveNix"]);
			}
			#endregion
			#region CodiceAnagraficaDittaZalveNix
			if(rd["CodiceAnagraficaDittaZalveNix"] != DBNull.Value)
			{ 
				entity.CodiceAnagraficaDittaZalveNix = Convert.ToString(rd["CodiceAnagraficaDittaZalveNix"]);
			}
			#endregion
			#region StatoDocEasy
			if(rd["StatoDocEasy"] != DBNull.Value)
			{ 
				entity.StatoDocEasy = Convert.ToString(rd["StatoDocEasy"]);
			}
			#endregion
			#region ScartiDocEasy
			if(rd["ScartiDocEasy"] != DBNull.Value)
			{ 
				entity.ScartiDocEasy = Convert.ToString(rd["ScartiDocEasy"]);
			}
			#endregion
			#region SaltaControlliProgrInLotto
			if(rd["SaltaControlliProgrInLotto"] != DBNull.Value)
			{ 
				entity.SaltaControlliProgrInLotto = Convert.ToString(rd["SaltaControlliProgrInLotto"]);
			}
			#endregion
			#region Storicizzato
			if(rd["Storicizzato"] != DBNull.Value)
			{ 
				entity.Storicizzato = Convert.ToString(rd["Storicizzato"]);
			}
			#endregion
			#region CodiceBackup
			if(rd["CodiceBackup"] != DBNull.Value)
			{ 
				entity.CodiceBackup = Convert.ToString(rd["CodiceBackup"]);
			}
			#endregion
			#region PDV_Codice
			if(rd["PDV_Codice"] != DBNull.Value)
			{ 
				entity.PDV_Codice = Convert.ToString(rd["PDV_Codice"]);
			}
			#endregion
			#region PDV_VersioneSoftware
			if(rd["PDV_VersioneSoftware"] != DBNull.Value)
			{ 
				entity.PDV_VersioneSoftware = Convert.ToString(rd["PDV_VersioneSoftware"]);
			}
			#endregion
			#region PDV_ProduttoreSoftware
			if(rd["PDV_ProduttoreSoftware"] != DBNull.Value)
			{ 
				entity.PDV_ProduttoreSoftware = Convert.ToString(rd["PDV_ProduttoreSoftware"]);
			}
			#endregion
			#region PDV_DataCreazione
			if(rd["PDV_DataCreazione"] != DBNull.Value)
			{ 
			    entity.PDV_DataCreazione = Convert.ToDateTime(rd["PDV_DataCreazione"]);
			}
			#endregion
			#region PDV_Stato
			if(rd["PDV_Stato"] != DBNull.Value)
			{ 
				entity.PDV_Stato = Convert.ToString(rd["PDV_Stato"]);
			}
			#endregion
			#region PDV_utente
			if(rd["PDV_utente"] != DBNull.Value)
			{ 
				entity.PDV_utente = Convert.ToString(rd["PDV_utente"]);
			}
			#endregion
			#region PDV_Produttore_Nome
			if(rd["PDV_Produttore_Nome"] != DBNull.Value)
			{ 
				entity.PDV_Produttore_Nome = Convert.ToString(rd["PDV_Produttore_Nome"]);
			}
			#endregion
			#region PDV_Produttore_CodFiscale
			if(rd["PDV_Produttore_CodFiscale"] != DBNull.Value)
			{ 
				entity.PDV_Produttore_CodFiscale = Convert.ToString(rd["PDV_Produttore_CodFiscale"]);
			}
			#endregion
			#region PDV_Destinatario_Nome
			if(rd["PDV_Destinatario_Nome"] != DBNull.Value)
			{ 
				entity.PDV_Destinatario_Nome = Convert.ToString(rd["PDV_Destinatario_Nome"]);
			}
			#endregion
			#region PDV_Destinatario_CodFiscale
			if(rd["PDV_Destinatario_CodFiscale"] != DBNull.Value)
			{ 
				entity.PDV_Destinatario_CodFiscale = Convert.ToString(rd["PDV_Destinatario_CodFiscale"]);
			}
			#endregion
			#region PDA_Codice
			if(rd["PDA_Codice"] != DBNull.Value)
			{ 
				entity.PDA_Codice = Convert.ToString(rd["PDA_Codice"]);
			}
			#endregion
			#region PDA_VersioneSoftware
			if(rd["PDA_VersioneSoftware"] != DBNull.Value)
			{ 
				entity.PDA_VersioneSoftware = Convert.ToString(rd["PDA_VersioneSoftware"]);
			}
			#endregion
			#region PDA_ProduttoreSoftware
			if(rd["PDA_ProduttoreSoftware"] != DBNull.Value)
			{ 
				entity.PDA_ProduttoreSoftware = Convert.ToString(rd["PDA_ProduttoreSoftware"]);
			}
			#endregion
			#region PDA_DataCreazione
			if(rd["PDA_DataCreazione"] != DBNull.Value)
			{ 
			    entity.PDA_DataCreazione = Convert.ToDateTime(rd["PDA_DataCreazione"]);
			}
			#endregion
			#region PDA_Stato
			if(rd["PDA_Stato"] != DBNull.Value)
			{ 
				entity.PDA_Stato = Convert.ToString(rd["PDA_Stato"]);
			}
			#endregion
			#region PDA_utente
			if(rd["PDA_utente"] != DBNull.Value)
			{ 
				entity.PDA_utente = Convert.ToString(rd["PDA_utente"]);
			}
			#endregion
			#region PDA_ResponsabileConservazione_Nome
			if(rd["PDA_ResponsabileConservazione_Nome"] != DBNull.Value)
			{ 
				entity.PDA_ResponsabileConservazione_Nome = Convert.ToString(rd["PDA_ResponsabileConservazione_Nome"]);
			}
			#endregion
			#region PDA_PDA_ResponsabileConservazione_CodFiscale
			if(rd["PDA_PDA_ResponsabileConservazione_CodFiscale"] != DBNull.Value)
			{ 
				entity.PDA_PDA_ResponsabileConservazione_CodFiscale = Convert.ToString(rd["PDA_PDA_ResponsabileConservazione_CodFiscale"]);
			}
			#endregion
			#region SaltaControlliFirmaValida
			if(rd["SaltaControlliFirmaValida"] != DBNull.Value)
			{ 
				entity.SaltaControlliFirmaValida = Convert.ToString(rd["SaltaControlliFirmaValida"]);
			}
			#endregion
			#region DataUltimaVerificaIntegrita
			if(rd["DataUltimaVerificaIntegrita"] != DBNull.Value)
			{ 
			    entity.DataUltimaVerificaIntegrita = Convert.ToDateTime(rd["DataUltimaVerificaIntegrita"]);
			}
			#endregion
			#region DataUltimaModifica
			if(rd["DataUltimaModifica"] != DBNull.Value)
			{ 
			    entity.DataUltimaModifica = Convert.ToDateTime(rd["DataUltimaModifica"]);
			}
			#endregion
			#region ID_LavorazioneFenberia
			if(rd["ID_LavorazioneFenberia"] != DBNull.Value)
			{ 
			    entity.ID_LavorazioneFenberia = Convert.ToInt32(rd["ID_LavorazioneFenberia"]);
			}
			#endregion
			#region StatoFenberia
			if(rd["StatoFenberia"] != DBNull.Value)
			{ 
				entity.StatoFenberia = Convert.ToString(rd["StatoFenberia"]);
			}
			#endregion
			#region RdVFenberia
			if(rd["RdVFenberia"] != DBNull.Value)
			{ 
				entity.RdVFenberia = Convert.ToString(rd["RdVFenberia"]);
			}
			#endregion
			#region NomePacchettoVersamentoArancia
			if(rd["NomePacchettoVersamentoArancia"] != DBNull.Value)
			{ 
				entity.NomePacchettoVersamentoArancia = Convert.ToString(rd["NomePacchettoVersamentoArancia"]);
			}
			#endregion
			#region NomeRapportoVersamentoArancia
			if(rd["NomeRapportoVersamentoArancia"] != DBNull.Value)
			{ 
				entity.NomeRapportoVersamentoArancia = Convert.ToString(rd["NomeRapportoVersamentoArancia"]);
			}
			#endregion
			#region StatoArancia
			if(rd["StatoArancia"] != DBNull.Value)
			{ 
				entity.StatoArancia = Convert.ToString(rd["StatoArancia"]);
			}
			#endregion
			#region RdVArancia
			if(rd["RdVArancia"] != DBNull.Value)
			{ 
				entity.RdVArancia = Convert.ToString(rd["RdVArancia"]);
			}
			#endregion
			#region PDA_Versione
			if(rd["PDA_Versione"] != DBNull.Value)
			{ 
				entity.PDA_Versione = Convert.ToString(rd["PDA_Versione"]);
			}
			#endregion
			#region PDA_ID
			if(rd["PDA_ID"] != DBNull.Value)
			{ 
				entity.PDA_ID = Convert.ToString(rd["PDA_ID"]);
			}
			#endregion
			#region PDA_NomeFilePIndex
			if(rd["PDA_NomeFilePIndex"] != DBNull.Value)
			{ 
				entity.PDA_NomeFilePIndex = Convert.ToString(rd["PDA_NomeFilePIndex"]);
			}
			#endregion
			// Set last, so the object is marked as existing only after all columns have been
			// copied. Save will then issue an UPDATE.
			entity.IsNew = false;
		    return entity;
		}
		/// <summary>
		/// Reads every row of the table, across all companies, with no filter and no order.
		/// </summary>
		public static AS_Lotti_Testata_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM AS_Lotti_Testata ");
			return GetByDataReader(cmd);
		}
		public static AS_Lotti_Testata_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder never reaches the SQL as typed. GetOrderBy rebuilds it from validated
			// column names and throws ArgumentException for anything else.
			SqlCommand cmd = new SqlCommand("SELECT * FROM AS_Lotti_Testata " + " ORDER BY " + GetOrderBy(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}
		/// <summary>
		/// Same unfiltered read, but returned as the DataTable that TnetSql.ExecuteReader builds,
		/// with no entities and no IsNew handling.
		/// </summary>
		public static DataTable GetAllDatatable()
		{   
			string sql = "SELECT * FROM AS_Lotti_Testata";
			return TnetSql.ExecuteReader(sql);
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{   
			string sql = "SELECT * FROM AS_Lotti_Testata" + " ORDER BY " + GetOrderBy(ColsOrder) + " ";
			return TnetSql.ExecuteReader(sql);
		}
		/// <summary>
		/// Rebuilds a caller's ORDER BY list from known column names, which it takes from the
		/// public const fields of Columns by reflection. Each comma-separated term must be a single
		/// name, optionally with the table prefix, optionally in brackets, and optionally followed
		/// by ASC or DESC in any case. For example, "stato desc, AS_Lotti_Testata.[codice]" becomes
		/// "[Stato] DESC, [Codice]". These all throw ArgumentException: a null or empty argument, a
		/// trailing comma, an unknown name, three tokens, or any other direction word.
		/// </summary>
		private static string GetOrderBy(string ColsOrder)
		{
			// Const fields are public static literal fields, so GetFields with Public and Static
			// returns them, and GetValue(null) reads each constant's string value.
			List<string> colonne = typeof(Columns).GetFields(BindingFlags.Public | BindingFlags.Static)
				.Select(f => Convert.ToString(f.GetValue(null))).ToList();
			List<string> parti = new List<string>();
			// A null ColsOrder is treated as "", which splits into one empty term. That term fails
			// the token-count check below, so an empty sort list is rejected instead of producing
			// an empty ORDER BY.
			foreach (string termine in (ColsOrder ?? "").Split(','))
			{
				// Splitting on spaces, tabs and line breaks with empty entries removed means
				// "Codice   DESC", or a name and direction on separate lines, count as two tokens.
				string[] token = termine.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length == 0 || token.Length > 2)
				{
					throw new ArgumentException("Campo di ordinamento non valido: " + termine);
				}
				string nome = token[0];
				// Only this exact table prefix, bare or bracketed, is stripped. Other qualifiers
				// such as dbo.AS_Lotti_Testata.Codice stay in the name and then fail the lookup.
				if (nome.StartsWith("AS_Lotti_Testata.", StringComparison.OrdinalIgnoreCase))
				{
					nome = nome.Substring("AS_Lotti_Testata.".Length);
				}
				else if (nome.StartsWith("[AS_Lotti_Testata].", StringComparison.OrdinalIgnoreCase))
				{
					nome = nome.Substring("[AS_Lotti_Testata].".Length);
				}
				// Length > 2 leaves "[]" unchanged, so it fails the lookup instead of becoming an
				// empty name.
				if (nome.StartsWith("[") && nome.EndsWith("]") && nome.Length > 2)
				{
					nome = nome.Substring(1, nome.Length - 2);
				}
				// The match ignores case, but the stored constant is what gets emitted, so
				// "codice" comes out as "[Codice]".
				string colonna = colonne.FirstOrDefault(c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
				if (colonna == null)
				{
					throw new ArgumentException("Campo di ordinamento non valido: " + termine);
				}
				string verso = "";
				if (token.Length == 2)
				{
					if (string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase))
					{
						verso = " ASC";
					}
					else if (string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
					{
						verso = " DESC";
					}
					else
					{
						throw new ArgumentException("Campo di ordinamento non valido: " + termine);
					}
				}
				// The canonical name is emitted in brackets. A term without a direction gets none,
				// which leaves SQL Server's default ascending order.
				parti.Add("[" + colonna + "]" + verso);
			}
			return string.Join(", ", parti);
		}
		/// <summary>
		/// Runs the command on a connection it creates and owns, so the command passed in must not
		/// rely on another connection or transaction. The reader and connection are closed in
		/// finally whether or not reading succeeds. Each row goes through GetByReaderRow, so the
		/// SELECT must return every table column.
		/// </summary>
		public static AS_Lotti_Testata_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_Lotti_Testata_Collection coll = new AS_Lotti_Testata_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			// Open is called before the try, so a connection failure reaches the caller as the
			// original exception, not wrapped like the errors below.
			conn.Open();
            bool primoGiro = true;
			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					// Only the first row is checked for a totaleRigheQuery column, whose value is
					// copied into TotaleRighePerPaginazione.
					if(primoGiro)
					{
						primoGiro = false;
						// A missing column raises IndexOutOfRangeException, and that is swallowed.
						// The unboxing cast needs an exact int, so a bigint or NULL total also
						// throws, is ignored, and leaves the property untouched.
						try
						{
							//Se non è valorizzato NON è un errore
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException ex)
			{
	            // Both handlers rethrow a plain Exception with the same message and the original
	            // as InnerException. Callers cannot catch SqlException directly and must inspect
	            // InnerException instead.
	            throw new Exception(ex.Message, ex);
			}
	        catch(Exception ex)
			{
	            throw new Exception(ex.Message, ex);
			}
			finally
			{
			    if(rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
			    conn.Close();  
				conn.Dispose();
			}
		    return coll;
		}
		/// <summary>
		/// Looks the row up by Codice through AS_Lotti_Testata_Query and returns the first match,
		/// or null when there is none. The argument is passed on untyped to the equality filter.
		/// </summary>
		public static AS_Lotti_Testata GetByPk(object par_Codice)
		{
			AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
			query.AddWhereUguale("Codice", par_Codice);
			AS_Lotti_Testata_Collection coll = query.GetCollection();
		    if(coll.Count > 0)
		    {
		        return coll[0];
		    }
		    return null;
		}
		/// <summary>
		/// Adds one parameter per table column, named @ plus the column name, and shared by the
		/// INSERT and the UPDATE, so both statements must reference exactly these names. Null
		/// fields become DBNull.Value. Each parameter gets an explicit SqlDbType: Int, SmallInt,
		/// DateTime, NVarChar, or Text for the two RdV columns. A new column needs a field, a block
		/// here, entries in both statements and a read in GetByReaderRow.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
		    #region Codice
			SqlParameter paramCodice;
		    if(_Codice == null)
			{
				paramCodice = new SqlParameter("@Codice", DBNull.Value);
			}
			else
			{
				paramCodice = new SqlParameter("@Codice", _Codice);
			}
			// Setting SqlDbType after construction keeps the value. It matters mainly for DBNull,
			// which carries no type of its own, so the server receives a typed null instead of an
			// inferred one.
			paramCodice.SqlDbType = SqlDbType.Int;
		    cmd.Parameters.Add(paramCodice);
		    #endregion
		    #region CodiceDitta
			SqlParameter paramCodiceDitta;
		    if(_CodiceDitta == null)
			{
				paramCodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
			}
			else
			{
				paramCodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
			}
			paramCodiceDitta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCodiceDitta);
		    #endregion
		    #region CodDescrittivo
			SqlParameter paramCodDescrittivo;
		    if(_CodDescrittivo == null)
			{
				paramCodDescrittivo = new SqlParameter("@CodDescrittivo", DBNull.Value);
			}
			else
			{
				paramCodDescrittivo = new SqlParameter("@CodDescrittivo", _CodDescrittivo);
			}
			paramCodDescrittivo.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCodDescrittivo);
		    #endregion
		    #region TipoDocumento
			SqlParameter paramTipoDocumento;
		    if(_TipoDocumento == null)
			{
				paramTipoDocumento = new SqlParameter("@TipoDocumento", DBNull.Value);
			}
			else
			{
				paramTipoDocumento = new SqlParameter("@TipoDocumento", _TipoDocumento);
			}
			paramTipoDocumento.SqlDbType = SqlDbType.Int;
		    cmd.Parameters.Add(paramTipoDocumento);
		    #endregion
		    #region ClasseRaggruppamento
			SqlParameter paramClasseRaggruppamento;
		    if(_ClasseRaggruppamento == null)
			{
				paramClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento", DBNull.Value);
			}
			else
			{
				paramClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento", _ClasseRaggruppamento);
			}
			paramClasseRaggruppamento.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramClasseRaggruppamento);
		    #endregion
		    #region Stato
			SqlParameter paramStato;
		    if(_Stato == null)
			{
				paramStato = new SqlParameter("@Stato", DBNull.Value);
			}
			else
			{
				paramStato = new SqlParameter("@Stato", _Stato);
			}
			paramStato.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStato);
		    #endregion
		    #region DataCreazione
			SqlParameter paramDataCreazione;
		    if(_DataCreazione == null)
			{
				paramDataCreazione = new SqlParameter("@DataCreazione", DBNull.Value);
			}
			else
			{
				paramDataCreazione = new SqlParameter("@DataCreazione", _DataCreazione);
			}
			paramDataCreazione.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataCreazione);
		    #endregion
		    #region DataChiusura
			SqlParameter paramDataChiusura;
		    if(_DataChiusura == null)
			{
				paramDataChiusura = new SqlParameter("@DataChiusura", DBNull.Value);
			}
			else
			{
				paramDataChiusura = new SqlParameter("@DataChiusura", _DataChiusura);
			}
			paramDataChiusura.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataChiusura);
		    #endregion
		    #region DataFirma
			SqlParameter paramDataFirma;
		    if(_DataFirma == null)
			{
				paramDataFirma = new SqlParameter("@DataFirma", DBNull.Value);
			}
			else
			{
				paramDataFirma = new SqlParameter("@DataFirma", _DataFirma);
			}
			paramDataFirma.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataFirma);
		    #endregion
		    #region InizioProgressivo
			SqlParameter paramInizioProgressivo;
		    if(_InizioProgressivo == null)
			{
				paramInizioProgressivo = new SqlParameter("@InizioProgressivo", DBNull.Value);
			}
			else
			{
				paramInizioProgressivo = new SqlParameter("@InizioProgressivo", _InizioProgressivo);
			}
			paramInizioProgressivo.SqlDbType = SqlDbType.Int;
		    cmd.Parameters.Add(paramInizioProgressivo);
		    #endregion
		    #region FineProgressivo
			SqlParameter paramFineProgressivo;
		    if(_FineProgressivo == null)
			{
				paramFineProgressivo = new SqlParameter("@FineProgressivo", DBNull.Value);
			}
			else
			{
				paramFineProgressivo = new SqlParameter("@FineProgressivo", _FineProgressivo);
			}
			paramFineProgressivo.SqlDbType = SqlDbType.Int;
		    cmd.Parameters.Add(paramFineProgressivo);
		    #endregion
		    #region InizioProgressivoData
			SqlParameter paramInizioProgressivoData;
		    if(_InizioProgressivoData == null)
			{
				paramInizioProgressivoData = new SqlParameter("@InizioProgressivoData", DBNull.Value);
			}
			else
			{
				paramInizioProgressivoData = new SqlParameter("@InizioProgressivoData", _InizioProgressivoData);
			}
			paramInizioProgressivoData.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramInizioProgressivoData);
		    #endregion
		    #region FineProgressivoData
			SqlParameter paramFineProgressivoData;
		    if(_FineProgressivoData == null)
			{
				paramFineProgressivoData = new SqlParameter("@FineProgressivoData", DBNull.Value);
			}
			else
			{
				paramFineProgressivoData = new SqlParameter("@FineProgressivoData", _FineProgressivoData);
			}
			paramFineProgressivoData.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramFineProgressivoData);
		    #endregion
		    #region ValoreCampoRottura
			SqlParameter paramValoreCampoRottura;
		    if(_ValoreCampoRottura == null)
			{
				paramValoreCampoRottura = new SqlParameter("@ValoreCampoRottura", DBNull.Value);
			}
			else
			{
				paramValoreCampoRottura = new SqlParameter("@ValoreCampoRottura", _ValoreCampoRottura);
			}
			paramValoreCampoRottura.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramValoreCampoRottura);
		    #endregion
		    #region CodSupportoArchiviazioneMassa
			SqlParameter paramCodSupportoArchiviazioneMassa;
		    if(_CodSupportoArchiviazioneMassa == null)
			{
				paramCodSupportoArchiviazioneMassa = new SqlParameter("@CodSupportoArchiviazioneMassa", DBNull.Value);
			}
			else
			{
				paramCodSupportoArchiviazioneMassa = new SqlParameter("@CodSupportoArchiviazioneMassa", _CodSupportoArchiviazioneMassa);
			}
			paramCodSupportoArchiviazioneMassa.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCodSupportoArchiviazioneMassa);
		    #endregion
		    #region Note
			SqlParameter paramNote;
		    if(_Note == null)
			{
				paramNote = new SqlParameter("@Note", DBNull.Value);
			}
			else
			{
				paramNote = new SqlParameter("@Note", _Note);
			}
			paramNote.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNote);
		    #endregion
		    #region ValoreCampoRottura2
			SqlParameter paramValoreCampoRottura2;
		    if(_ValoreCampoRottura2 == null)
			{
				paramValoreCampoRottura2 = new SqlParameter("@ValoreCampoRottura2", DBNull.Value);
			}
			else
			{
				paramValoreCampoRottura2 = new SqlParameter("@ValoreCampoRottura2", _ValoreCampoRottura2);
			}
			paramValoreCampoRottura2.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramValoreCampoRottura2);
		    #endregion
		    #region SaltaControlliProgrConAltriLotti
			SqlParameter paramSaltaControlliProgrConAltriLotti;
		    if(_SaltaControlliProgrConAltriLotti == null)
			{
				paramSaltaControlliProgrConAltriLotti = new SqlParameter("@SaltaControlliProgrConAltriLotti", DBNull.Value);
			}
			else
			{
				paramSaltaControlliProgrConAltriLotti = new SqlParameter("@SaltaControlliProgrConAltriLotti", _SaltaControlliProgrConAltriLotti);
			}
			paramSaltaControlliProgrConAltriLotti.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramSaltaControlliProgrConAltriLotti);
		    #endregion
		    #region NomeXmlPerInvioAPostel
			SqlParameter paramNomeXmlPerInvioAPostel;
		    if(_NomeXmlPerInvioAPostel == null)
			{
				paramNomeXmlPerInvioAPostel = new SqlParameter("@NomeXmlPerInvioAPostel", DBNull.Value);
			}
			else
			{
				paramNomeXmlPerInvioAPostel = new SqlParameter("@NomeXmlPerInvioAPostel", _NomeXmlPerInvioAPostel);
			}
			paramNomeXmlPerInvioAPostel.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNomeXmlPerInvioAPostel);
		    #endregion
		    #region RespintoDaPostel
			SqlParameter paramRespintoDaPostel;
		    if(_RespintoDaPostel == null)
			{
				paramRespintoDaPostel = new SqlParameter("@RespintoDaPostel", DBNull.Value);
			}
			else
			{
				paramRespintoDaPostel = new SqlParameter("@RespintoDaPostel", _RespintoDaPostel);
			}
			paramRespintoDaPostel.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramRespintoDaPostel);
		    #endregion
		    #region AnnoImpostaZalveNix
			SqlParameter paramAnnoImpostaZalveNix;
		    if(_AnnoImpostaZalveNix == null)
			{
				paramAnnoImpostaZalveNix = new SqlParameter("@AnnoImpostaZalveNix", DBNull.Value);
			}
			else
			{
				paramAnnoImpostaZalveNix = new SqlParameter("@AnnoImpostaZalveNix", _AnnoImpostaZalveNix);
			}
			// SmallInt matches the short field, the same range that GetByReaderRow enforces with
			// Convert.ToInt16.
			paramAnnoImpostaZalveNix.SqlDbType = SqlDbType.SmallInt;
		    cmd.Parameters.Add(paramAnnoImpostaZalveNix);
		    #endregion
		    #region CodiceAnagraficaDittaZalveNix
			SqlParameter paramCodiceAnagraficaDittaZalveNix;
		    if(_CodiceAnagraficaDittaZalveNix == null)
			{
				paramCodiceAnagraficaDittaZalveNix = new SqlParameter("@CodiceAnagraficaDittaZalveNix", DBNull.Value);
			}
			else
			{
				paramCodiceAnagraficaDittaZalveNix = new SqlParameter("@CodiceAnagraficaDittaZalveNix", _CodiceAnagraficaDittaZalveNix);
			}
			paramCodiceAnagraficaDittaZalveNix.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCodiceAnagraficaDittaZalveNix);
		    #endregion
		    #region StatoDocEasy
			SqlParameter paramStatoDocEasy;
		    if(_StatoDocEasy == null)
			{
				paramStatoDocEasy = new SqlParameter("@StatoDocEasy", DBNull.Value);
			}
			else
			{
				paramStatoDocEasy = new SqlParameter("@StatoDocEasy", _StatoDocEasy);
			}
			paramStatoDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStatoDocEasy);
		    #endregion
		    #region ScartiDocEasy
			SqlParameter paramScartiDocEasy;
		    if(_ScartiDocEasy == null)
			{
				paramScartiDocEasy = new SqlParameter("@ScartiDocEasy", DBNull.Value);
			}
			else
			{
				paramScartiDocEasy = new SqlParameter("@ScartiDocEasy", _ScartiDocEasy);
			}
			paramScartiDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramScartiDocEasy);
		    #endregion
		    #region SaltaControlliProgrInLotto
			SqlParameter paramSaltaControlliProgrInLotto;
		    if(_SaltaControlliProgrInLotto == null)
			{
				paramSaltaControlliProgrInLotto = new SqlParameter("@SaltaControlliProgrInLotto", DBNull.Value);
			}
			else
			{
				paramSaltaControlliProgrInLotto = new SqlParameter("@SaltaControlliProgrInLotto", _SaltaControlliProgrInLotto);
			}
			paramSaltaControlliProgrInLotto.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramSaltaControlliProgrInLotto);
		    #endregion
		    #region Storicizzato
			SqlParameter paramStoricizzato;
		    if(_Storicizzato == null)
			{
				paramStoricizzato = new SqlParameter("@Storicizzato", DBNull.Value);
			}
			else
			{
				paramStoricizzato = new SqlParameter("@Storicizzato", _Storicizzato);
			}
			paramStoricizzato.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStoricizzato);
		    #endregion
		    #region CodiceBackup
			SqlParameter paramCodiceBackup;
		    if(_CodiceBackup == null)
			{
				paramCodiceBackup = new SqlParameter("@CodiceBackup", DBNull.Value);
			}
			else
			{
				paramCodiceBackup = new SqlParameter("@CodiceBackup", _CodiceBackup);
			}
			paramCodiceBackup.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCodiceBackup);
		    #endregion
		    #region PDV_Codice
			SqlParameter paramPDV_Codice;
		    if(_PDV_Codice == null)
			{
				paramPDV_Codice = new SqlParameter("@PDV_Codice", DBNull.Value);
			}
			else
			{
				paramPDV_Codice = new SqlParameter("@PDV_Codice", _PDV_Codice);
			}
			paramPDV_Codice.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_Codice);
		    #endregion
		    #region PDV_VersioneSoftware
			SqlParameter paramPDV_VersioneSoftware;
		    if(_PDV_VersioneSoftware == null)
			{
				paramPDV_VersioneSoftware = new SqlParameter("@PDV_VersioneSoftware", DBNull.Value);
			}
			else
			{
				paramPDV_VersioneSoftware = new SqlParameter("@PDV_VersioneSoftware", _PDV_VersioneSoftware);
			}
			paramPDV_VersioneSoftware.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_VersioneSoftware);
		    #endregion
		    #region PDV_ProduttoreSoftware
			SqlParameter paramPDV_ProduttoreSoftware;
		    if(_PDV_ProduttoreSoftware == null)
			{
				paramPDV_ProduttoreSoftware = new SqlParameter("@PDV_ProduttoreSoftware", DBNull.Value);
			}
			else
			{
				paramPDV_ProduttoreSoftware = new SqlParameter("@PDV_ProduttoreSoftware", _PDV_ProduttoreSoftware);
			}
			paramPDV_ProduttoreSoftware.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_ProduttoreSoftware);
		    #endregion
		    #region PDV_DataCreazione
			SqlParameter paramPDV_DataCreazione;
		    if(_PDV_DataCreazione == null)
			{
				paramPDV_DataCreazione = new SqlParameter("@PDV_DataCreazione", DBNull.Value);
			}
			else
			{
				paramPDV_DataCreazione = new SqlParameter("@PDV_DataCreazione", _PDV_DataCreazione);
			}
			paramPDV_DataCreazione.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramPDV_DataCreazione);
		    #endregion
		    #region PDV_Stato
			SqlParameter paramPDV_Stato;
		    if(_PDV_Stato == null)
			{
				paramPDV_Stato = new SqlParameter("@PDV_Stato", DBNull.Value);
			}
			else
			{
				paramPDV_Stato = new SqlParameter("@PDV_Stato", _PDV_Stato);
			}
			paramPDV_Stato.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_Stato);
		    #endregion
		    #region PDV_utente
			SqlParameter paramPDV_utente;
		    if(_PDV_utente == null)
			{
				paramPDV_utente = new SqlParameter("@PDV_utente", DBNull.Value);
			}
			else
			{
				paramPDV_utente = new SqlParameter("@PDV_utente", _PDV_utente);
			}
			paramPDV_utente.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_utente);
		    #endregion
		    #region PDV_Produttore_Nome
			SqlParameter paramPDV_Produttore_Nome;
		    if(_PDV_Produttore_Nome == null)
			{
				paramPDV_Produttore_Nome = new SqlParameter("@PDV_Produttore_Nome", DBNull.Value);
			}
			else
			{
				paramPDV_Produttore_Nome = new SqlParameter("@PDV_Produttore_Nome", _PDV_Produttore_Nome);
			}
			paramPDV_Produttore_Nome.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_Produttore_Nome);
		    #endregion
		    #region PDV_Produttore_CodFiscale
			SqlParameter paramPDV_Produttore_CodFiscale;
		    if(_PDV_Produttore_CodFiscale == null)
			{
				paramPDV_Produttore_CodFiscale = new SqlParameter("@PDV_Produttore_CodFiscale", DBNull.Value);
			}
			else
			{
				paramPDV_Produttore_CodFiscale = new SqlParameter("@PDV_Produttore_CodFiscale", _PDV_Produttore_CodFiscale);
			}
			paramPDV_Produttore_CodFiscale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_Produttore_CodFiscale);
		    #endregion
		    #region PDV_Destinatario_Nome
			SqlParameter paramPDV_Destinatario_Nome;
		    if(_PDV_Destinatario_Nome == null)
			{
				paramPDV_Destinatario_Nome = new SqlParameter("@PDV_Destinatario_Nome", DBNull.Value);
			}
			else
			{
				paramPDV_Destinatario_Nome = new SqlParameter("@PDV_Destinatario_Nome", _PDV_Destinatario_Nome);
			}
			paramPDV_Destinatario_Nome.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_Destinatario_Nome);
		    #endregion
		    #region PDV_Destinatario_CodFiscale
			SqlParameter paramPDV_Destinatario_CodFiscale;
		    if(_PDV_Destinatario_CodFiscale == null)
			{
				paramPDV_Destinatario_CodFiscale = new SqlParameter("@PDV_Destinatario_CodFiscale", DBNull.Value);
			}
			else
			{
				paramPDV_Destinatario_CodFiscale = new SqlParameter("@PDV_Destinatario_CodFiscale", _PDV_Destinatario_CodFiscale);
			}
			paramPDV_Destinatario_CodFiscale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDV_Destinatario_CodFiscale);
		    #endregion
		    #region PDA_Codice
			SqlParameter paramPDA_Codice;
		    if(_PDA_Codice == null)
			{
				paramPDA_Codice = new SqlParameter("@PDA_Codice", DBNull.Value);
			}
			else
			{
				paramPDA_Codice = new SqlParameter("@PDA_Codice", _PDA_Codice);
			}
			paramPDA_Codice.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_Codice);
		    #endregion
		    #region PDA_VersioneSoftware
			SqlParameter paramPDA_VersioneSoftware;
		    if(_PDA_VersioneSoftware == null)
			{
				paramPDA_VersioneSoftware = new SqlParameter("@PDA_VersioneSoftware", DBNull.Value);
			}
			else
			{
				paramPDA_VersioneSoftware = new SqlParameter("@PDA_VersioneSoftware", _PDA_VersioneSoftware);
			}
			paramPDA_VersioneSoftware.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_VersioneSoftware);
		    #endregion
		    #region PDA_ProduttoreSoftware
			SqlParameter paramPDA_ProduttoreSoftware;
		    if(_PDA_ProduttoreSoftware == null)
			{
				paramPDA_ProduttoreSoftware = new SqlParameter("@PDA_ProduttoreSoftware", DBNull.Value);
			}
			else
			{
				paramPDA_ProduttoreSoftware = new SqlParameter("@PDA_ProduttoreSoftware", _PDA_ProduttoreSoftware);
			}
			paramPDA_ProduttoreSoftware.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_ProduttoreSoftware);
		    #endregion
		    #region PDA_DataCreazione
			SqlParameter paramPDA_DataCreazione;
		    if(_PDA_DataCreazione == null)
			{
				paramPDA_DataCreazione = new SqlParameter("@PDA_DataCreazione", DBNull.Value);
			}
			else
			{
				paramPDA_DataCreazione = new SqlParameter("@PDA_DataCreazione", _PDA_DataCreazione);
			}
			paramPDA_DataCreazione.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramPDA_DataCreazione);
		    #endregion
		    #region PDA_Stato
			SqlParameter paramPDA_Stato;
		    if(_PDA_Stato == null)
			{
				paramPDA_Stato = new SqlParameter("@PDA_Stato", DBNull.Value);
			}
			else
			{
				paramPDA_Stato = new SqlParameter("@PDA_Stato", _PDA_Stato);
			}
			paramPDA_Stato.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_Stato);
		    #endregion
		    #region PDA_utente
			SqlParameter paramPDA_utente;
		    if(_PDA_utente == null)
			{
				paramPDA_utente = new SqlParameter("@PDA_utente", DBNull.Value);
			}
			else
			{
				paramPDA_utente = new SqlParameter("@PDA_utente", _PDA_utente);
			}
			paramPDA_utente.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_utente);
		    #endregion
		    #region PDA_ResponsabileConservazione_Nome
			SqlParameter paramPDA_ResponsabileConservazione_Nome;
		    if(_PDA_ResponsabileConservazione_Nome == null)
			{
				paramPDA_ResponsabileConservazione_Nome = new SqlParameter("@PDA_ResponsabileConservazione_Nome", DBNull.Value);
			}
			else
			{
				paramPDA_ResponsabileConservazione_Nome = new SqlParameter("@PDA_ResponsabileConservazione_Nome", _PDA_ResponsabileConservazione_Nome);
			}
			paramPDA_ResponsabileConservazione_Nome.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_ResponsabileConservazione_Nome);
		    #endregion
		    #region PDA_PDA_ResponsabileConservazione_CodFiscale
			SqlParameter paramPDA_PDA_ResponsabileConservazione_CodFiscale;
		    if(_PDA_PDA_ResponsabileConservazione_CodFiscale == null)
			{
				paramPDA_PDA_ResponsabileConservazione_CodFiscale = new SqlParameter("@PDA_PDA_ResponsabileConservazione_CodFiscale", DBNull.Value);
			}
			else
			{
				paramPDA_PDA_ResponsabileConservazione_CodFiscale = new SqlParameter("@PDA_PDA_ResponsabileConservazione_CodFiscale", _PDA_PDA_ResponsabileConservazione_CodFiscale);
			}
			paramPDA_PDA_ResponsabileConservazione_CodFiscale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_PDA_ResponsabileConservazione_CodFiscale);
		    #endregion
		    #region SaltaControlliFirmaValida
			SqlParameter paramSaltaControlliFirmaValida;
		    if(_SaltaControlliFirmaValida == null)
			{
				paramSaltaControlliFirmaValida = new SqlParameter("@SaltaControlliFirmaValida", DBNull.Value);
			}
			else
			{
				paramSaltaControlliFirmaValida = new SqlParameter("@SaltaControlliFirmaValida", _SaltaControlliFirmaValida);
			}
			paramSaltaControlliFirmaValida.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramSaltaControlliFirmaValida);
		    #endregion
		    #region DataUltimaVerificaIntegrita
			SqlParameter paramDataUltimaVerificaIntegrita;
		    if(_DataUltimaVerificaIntegrita == null)
			{
				paramDataUltimaVerificaIntegrita = new SqlParameter("@DataUltimaVerificaIntegrita", DBNull.Value);
			}
			else
			{
				paramDataUltimaVerificaIntegrita = new SqlParameter("@DataUltimaVerificaIntegrita", _DataUltimaVerificaIntegrita);
			}
			paramDataUltimaVerificaIntegrita.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataUltimaVerificaIntegrita);
		    #endregion
		    #region DataUltimaModifica
			SqlParameter paramDataUltimaModifica;
		    if(_DataUltimaModifica == null)
			{
				paramDataUltimaModifica = new SqlParameter("@DataUltimaModifica", DBNull.Value);
			}
			else
			{
				paramDataUltimaModifica = new SqlParameter("@DataUltimaModifica", _DataUltimaModifica);
			}
			paramDataUltimaModifica.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataUltimaModifica);
		    #endregion
		    #region ID_LavorazioneFenberia
			SqlParameter paramID_LavorazioneFenberia;
		    if(_ID_LavorazioneFenberia == null)
			{
				paramID_LavorazioneFenberia = new SqlParameter("@ID_LavorazioneFenberia", DBNull.Value);
			}
			else
			{
				paramID_LavorazioneFenberia = new SqlParameter("@ID_LavorazioneFenberia", _ID_LavorazioneFenberia);
			}
			paramID_LavorazioneFenberia.SqlDbType = SqlDbType.Int;
		    cmd.Parameters.Add(paramID_LavorazioneFenberia);
		    #endregion
		    #region StatoFenberia
			SqlParameter paramStatoFenberia;
		    if(_StatoFenberia == null)
			{
				paramStatoFenberia = new SqlParameter("@StatoFenberia", DBNull.Value);
			}
			else
			{
				paramStatoFenberia = new SqlParameter("@StatoFenberia", _StatoFenberia);
			}
			paramStatoFenberia.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStatoFenberia);
		    #endregion
		    #region RdVFenberia
			SqlParameter paramRdVFenberia;
		    if(_RdVFenberia == null)
			{
				paramRdVFenberia = new SqlParameter("@RdVFenberia", DBNull.Value);
			}
			else
			{
				paramRdVFenberia = new SqlParameter("@RdVFenberia", _RdVFenberia);
			}
			// Text rather than NVarChar. RdVFenberia has no length check in Verifica and no case
			// in GetLength, which returns -1 for it. RdVArancia below is handled the same way.
			paramRdVFenberia.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(paramRdVFenberia);
		    #endregion
		    #region NomePacchettoVersamentoArancia
			SqlParameter paramNomePacchettoVersamentoArancia;
		    if(_NomePacchettoVersamentoArancia == null)
			{
				paramNomePacchettoVersamentoArancia = new SqlParameter("@NomePacchettoVersamentoArancia", DBNull.Value);
			}
			else
			{
				paramNomePacchettoVersamentoArancia = new SqlParameter("@NomePacchettoVersamentoArancia", _NomePacchettoVersamentoArancia);
			}
			paramNomePacchettoVersamentoArancia.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNomePacchettoVersamentoArancia);
		    #endregion
		    #region NomeRapportoVersamentoArancia
			SqlParameter paramNomeRapportoVersamentoArancia;
		    if(_NomeRapportoVersamentoArancia == null)
			{
				paramNomeRapportoVersamentoArancia = new SqlParameter("@NomeRapportoVersamentoArancia", DBNull.Value);
			}
			else
			{
				paramNomeRapportoVersamentoArancia = new SqlParameter("@NomeRapportoVersamentoArancia", _NomeRapportoVersamentoArancia);
			}
			paramNomeRapportoVersamentoArancia.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNomeRapportoVersamentoArancia);
		    #endregion
		    #region StatoArancia
			SqlParameter paramStatoArancia;
		    if(_StatoArancia == null)
			{
				paramStatoArancia = new SqlParameter("@StatoArancia", DBNull.Value);
			}
			else
			{
				paramStatoArancia = new SqlParameter("@StatoArancia", _StatoArancia);
			}
			paramStatoArancia.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStatoArancia);
		    #endregion
		    #region RdVArancia
			SqlParameter paramRdVArancia;
		    if(_RdVArancia == null)
			{
				paramRdVArancia = new SqlParameter("@RdVArancia", DBNull.Value);
			}
			else
			{
				paramRdVArancia = new SqlParameter("@RdVArancia", _RdVArancia);
			}
			paramRdVArancia.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(paramRdVArancia);
		    #endregion
		    #region PDA_Versione
			SqlParameter paramPDA_Versione;
		    if(_PDA_Versione == null)
			{
				paramPDA_Versione = new SqlParameter("@PDA_Versione", DBNull.Value);
			}
			else
			{
				paramPDA_Versione = new SqlParameter("@PDA_Versione", _PDA_Versione);
			}
			paramPDA_Versione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_Versione);
		    #endregion
		    #region PDA_ID
			SqlParameter paramPDA_ID;
		    if(_PDA_ID == null)
			{
				paramPDA_ID = new SqlParameter("@PDA_ID", DBNull.Value);
			}
			else
			{
				paramPDA_ID = new SqlParameter("@PDA_ID", _PDA_ID);
			}
			paramPDA_ID.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_ID);
		    #endregion
		    #region PDA_NomeFilePIndex
			SqlParameter paramPDA_NomeFilePIndex;
		    if(_PDA_NomeFilePIndex == null)
			{
				paramPDA_NomeFilePIndex = new SqlParameter("@PDA_NomeFilePIndex", DBNull.Value);
			}
			else
			{
				paramPDA_NomeFilePIndex = new SqlParameter("@PDA_NomeFilePIndex", _PDA_NomeFilePIndex);
			}
			paramPDA_NomeFilePIndex.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramPDA_NomeFilePIndex);
		    #endregion
		}
		/// <summary>
		/// Verifica runs first, so an oversized string throws before any command exists. The
		/// command has parameters and text but no connection: Insert hands it to
		/// TnetSql.ExecuteNonQuery, and GetSaveCommand returns it to callers who run it themselves.
		/// Codice is one of the inserted columns, taken from _Codice, so the caller supplies the
		/// key (SpezzaLotto uses GetMax() + 1); nothing is generated and read back.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
		    Verifica();
			SqlCommand cmd = new SqlCommand();
		    AddParameters(cmd);
		    cmd.CommandText = "INSERT INTO AS_Lotti_Testata(Codice, CodiceDitta, " + 
				"CodDescrittivo, TipoDocumento, ClasseRaggruppamento, " + 
				"Stato, DataCreazione, DataChiusura, " + 
				"DataFirma, InizioProgressivo, FineProgressivo, " + 
				"InizioProgressivoData, FineProgressivoData, ValoreCampoRottura, " + 
				"CodSupportoArchiviazioneMassa, Note, ValoreCampoRottura2, " + 
				"SaltaControlliProgrConAltriLotti, NomeXmlPerInvioAPostel, RespintoDaPostel, " + 
				"AnnoImpostaZalveNix, CodiceAnagraficaDittaZalveNix, " + 
				"StatoDocEasy, ScartiDocEasy, SaltaControlliProgrInLotto, " + 
				"Storicizzato, CodiceBackup, PDV_Codice, " + 
				"PDV_VersioneSoftware, PDV_ProduttoreSoftware, PDV_DataCreazione, " + 
				"PDV_Stato, PDV_utente, PDV_Produttore_Nome, " + 
				"PDV_Produttore_CodFiscale, PDV_Destinatario_Nome, PDV_Destinatario_CodFiscale, " + 
				"PDA_Codice, PDA_VersioneSoftware, PDA_ProduttoreSoftware, " + 
				"PDA_DataCreazione, PDA_Stato, PDA_utente, " + 
				"PDA_ResponsabileConservazione_Nome, PDA_PDA_ResponsabileConservazione_CodFiscale, SaltaControlliFirmaValida, " + 
				"DataUltimaVerificaIntegrita, DataUltimaModifica, ID_LavorazioneFenberia, " + 
				"StatoFenberia, RdVFenberia, NomePacchettoVersamentoArancia, " + 
				"NomeRapportoVersamentoArancia, StatoArancia, RdVArancia, " + 
				"PDA_Versione, PDA_ID, PDA_NomeFilePIndex) VALUES (@Codice, @CodiceDitta, @CodDescrittivo, @TipoDocumento, @ClasseRaggruppamento, @Stato, @DataCreazione, @DataChiusura, @DataFirma, @InizioProgressivo, @FineProgressivo, @InizioProgressivoData, @FineProgressivoData, @ValoreCampoRottura, @CodSupportoArchiviazioneMassa, @Note, @ValoreCampoRottura2, @SaltaControlliProgrConAltriLotti, @NomeXmlPerInvioAPostel, @RespintoDaPostel, @AnnoImpostaZalveNix, @CodiceAnagraficaDittaZalveNix, @StatoDocEasy, @ScartiDocEasy, @SaltaControlliProgrInLotto, @Storicizzato, @CodiceBackup, @PDV_Codice, @PDV_VersioneSoftware, @PDV_ProduttoreSoftware, @PDV_DataCreazione, @PDV_Stato, @PDV_utente, @PDV_Produttore_Nome, @PDV_Produttore_CodFiscale, @PDV_Destinatario_Nome, @PDV_Destinatario_CodFiscale, @PDA_Codice, @PDA_VersioneSoftware, @PDA_ProduttoreSoftware, @PDA_DataCreazione, @PDA_Stato, @PDA_utente, @PDA_ResponsabileConservazione_Nome, @PDA_PDA_ResponsabileConservazione_CodFiscale, @SaltaControlliFirmaValida, @DataUltimaVerificaIntegrita, @DataUltimaModifica, @ID_LavorazioneFenberia, @StatoFenberia, @RdVFenberia, @NomePacchettoVersamentoArancia, @NomeRapportoVersamentoArancia, @StatoArancia, @RdVArancia, @PDA_Versione, @PDA_ID, @PDA_NomeFilePIndex)";
		    return cmd;
		}
		/// <summary>
		/// Returns the value from TnetSql.ExecuteNonQuery. IsNew is not changed here, so a later
		/// Save on the same object runs another INSERT with the same Codice unless IsNew is first
		/// set to false.
		/// </summary>
		public int Insert()
		{
		    return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Overwrites every column except the key with the entity's current values, nulls included.
		/// An object built with only a few properties set, and with IsNew flipped to false, would
		/// therefore blank the other columns. The row is found by Codice; when Codice is null, the
		/// comparison with NULL matches nothing and no row changes.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
		    Verifica();
			SqlCommand cmd = new SqlCommand();
		    AddParameters(cmd);
		    // Parameters bind by name, so the column order here does not have to follow
		    // AddParameters.
		    cmd.CommandText = "UPDATE AS_Lotti_Testata SET " +    
				"CodiceDitta = @CodiceDitta," +  
				"CodDescrittivo = @CodDescrittivo," +  
				"TipoDocumento = @TipoDocumento," +  
				"ClasseRaggruppamento = @ClasseRaggruppamento," +  
				"Stato = @Stato," +  
				"DataCreazione = @DataCreazione," +
				"DataChiusura = @DataChiusura," +  
				"DataFirma = @DataFirma," +  
				"InizioProgressivo = @InizioProgressivo," +  
				"FineProgressivo = @FineProgressivo," +  
				"InizioProgressivoData = @InizioProgressivoData," +  
				"FineProgressivoData = @FineProgressivoData," +  
				"ValoreCampoRottura = @ValoreCampoRottura," +  
				"CodSupportoArchiviazioneMassa = @CodSupportoArchiviazioneMassa," +  
				"Note = @Note," +  
				"ValoreCampoRottura2 = @ValoreCampoRottura2," +  
				"SaltaControlliProgrConAltriLotti = @SaltaControlliProgrConAltriLotti," +  
				"NomeXmlPerInvioAPostel = @NomeXmlPerInvioAPostel," +  
				"RespintoDaPostel = @RespintoDaPostel," +  
				"AnnoImpostaZalveNix = @AnnoImpostaZalveNix," +  
				"CodiceAnagraficaDittaZalveNix = @CodiceAnagraficaDittaZalveNix," +  
				"StatoDocEasy = @StatoDocEasy," +  
				"ScartiDocEasy = @ScartiDocEasy," +  
				"SaltaControlliProgrInLotto = @SaltaControlliProgrInLotto," +  
				"Storicizzato = @Storicizzato," +  
				"CodiceBackup = @CodiceBackup," +  
				"PDV_Codice = @PDV_Codice," +  
				"PDV_VersioneSoftware = @PDV_VersioneSoftware," +  
				"PDV_ProduttoreSoftware = @PDV_ProduttoreSoftware," +  
				"PDV_DataCreazione = @PDV_DataCreazione," +
				"PDV_Stato = @PDV_Stato," +  
				"PDV_utente = @PDV_utente," +  
				"PDV_Produttore_Nome = @PDV_Produttore_Nome," +  
				"PDV_Produttore_CodFiscale = @PDV_Produttore_CodFiscale," +  
				"PDV_Destinatario_Nome = @PDV_Destinatario_Nome," +  
				"PDV_Destinatario_CodFiscale = @PDV_Destinatario_CodFiscale," +  
				"PDA_Codice = @PDA_Codice," +  
				"PDA_VersioneSoftware = @PDA_VersioneSoftware," +  
				"PDA_ProduttoreSoftware = @PDA_ProduttoreSoftware," +  
				"PDA_DataCreazione = @PDA_DataCreazione," +
				"PDA_Stato = @PDA_Stato," +  
				"PDA_utente = @PDA_utente," +  
				"PDA_ResponsabileConservazione_Nome = @PDA_ResponsabileConservazione_Nome," +  
				"PDA_PDA_ResponsabileConservazione_CodFiscale = @PDA_PDA_ResponsabileConservazione_CodFiscale,SaltaControlliFirmaValida = @SaltaControlliFirmaValida," +  
				"DataUltimaVerificaIntegrita = @DataUltimaVerificaIntegrita," +  
				"DataUltimaModifica = @DataUltimaModifica," +  
				"ID_LavorazioneFenberia = @ID_LavorazioneFenberia," +  
				"StatoFenberia = @StatoFenberia," +  
				"RdVFenberia = @RdVFenberia," +  
				"NomePacchettoVersamentoArancia = @NomePacchettoVersamentoArancia," +  
				"NomeRapportoVersamentoArancia = @NomeRapportoVersamentoArancia," +  
				"StatoArancia = @StatoArancia," +  
				"RdVArancia = @RdVArancia," +  
				"PDA_Versione = @PDA_Versione," +  
				"PDA_ID = @PDA_ID," +  
				"PDA_NomeFilePIndex = @PDA_NomeFilePIndex WHERE Codice = @Codice";
		    return cmd;
		}
		/// <summary>
		/// Returns the value from TnetSql.ExecuteNonQuery, which is how a caller can see that no
		/// row matched.
		/// </summary>
		public int Update()
		{
		    return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
		    #region Codice
			SqlParameter paramCodice;
		    if(_Codice == null)
			{
				paramCodice = new SqlParameter("@Codice", DBNull.Value);
			}
			else
			{
				paramCodice = new SqlParameter("@Codice", _Codice);
			}
			paramCodice.SqlDbType = SqlDbType.Int;
		    cmd.Parameters.Add(paramCodice);
		    #endregion
			cmd.CommandText = "DELETE AS_Lotti_Testata WHERE Codice = @Codice";
		    return cmd;
		}
		/// <summary>
		/// Deletes only the header row and returns the TnetSql.ExecuteNonQuery result.
		/// </summary>
		public int Delete()
		{
		    return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// The choice depends on IsNew alone: a constructed object inserts and a loaded one
		/// updates. An object created with new but meant for an existing row must have IsNew set to
		/// false first.
		/// </summary>
		public void Save()
		{
			if(IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}
		/// <summary>
		/// Makes the same IsNew choice as Save, but returns the command instead of running it, so a
		/// caller can queue it with others. Building either command still runs Verifica, so length
		/// errors surface here.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if(IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}
	    /// <summary>
	    /// Checks string lengths against the column sizes. These limits must match GetLength and
	    /// the table. Null and empty strings are never rejected. ScartiDocEasy, RdVFenberia and
	    /// RdVArancia are not checked.
	    /// </summary>
	    private void Verifica()
	    {
	        // Example: a CodiceDitta of 16 characters throws here, while 15 characters pass. The
	        // first failing field ends the method, so each call reports at most one error.
	        if(!string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15)
	        {
	            throw new Exception("Campo CodiceDitta: la lunghezza eccede i " + 
					"15 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_CodDescrittivo) && _CodDescrittivo.Length > 100)
	        {
	            throw new Exception("Campo CodDescrittivo: la lunghezza eccede i " + 
					"100 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_ClasseRaggruppamento) && _ClasseRaggruppamento.Length > 15)
	        {
	            throw new Exception("Campo ClasseRaggruppamento: la lunghezza eccede i " + 
					"15 caratteri consentiti");
	        }
	        // Stato and the flag fields are limited to one character, matching their single-letter
	        // values such as "A" or "N".
	        if(!string.IsNullOrEmpty(_Stato) && _Stato.Length > 1)
	        {
	            throw new Exception("Campo Stato: la lunghezza eccede i " + 
					"1 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_ValoreCampoRottura) && _ValoreCampoRottura.Length > 255)
	        {
	            throw new Exception("Campo ValoreCampoRottura: la lunghezza eccede i " + 
					"255 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_CodSupportoArchiviazioneMassa) && _CodSupportoArchiviazioneMassa.Length > 30)
	        {
	            throw new Exception("Campo CodSupportoArchiviazioneMassa: la lunghezza eccede i " + 
					"30 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_Note) && _Note.Length > 1000)
	        {
	            throw new Exception("Campo Note: la lunghezza eccede i " + 
					"1000 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_ValoreCampoRottura2) && _ValoreCampoRottura2.Length > 255)
	        {
	            throw new Exception("Campo ValoreCampoRottura2: la lunghezza eccede i " + 
					"255 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_SaltaControlliProgrConAltriLotti) && _SaltaControlliProgrConAltriLotti.Length > 1)
	        {
	            throw new Exception("Campo SaltaControlliProgrConAltriLotti: la lunghezza eccede i " + 
					"1 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_NomeXmlPerInvioAPostel) && _NomeXmlPerInvioAPostel.Length > 255)
	        {
	            throw new Exception("Campo NomeXmlPerInvioAPostel: la lunghezza eccede i " + 
					"255 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_RespintoDaPostel) && _RespintoDaPostel.Length > 1)
	        {
	            throw new Exception("Campo RespintoDaPostel: la lunghezza eccede i " + 
					"1 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_CodiceAnagraficaDittaZalveNix) && _CodiceAnagraficaDittaZalveNix.Length > 20)
	        {
	            throw new Exception("Campo CodiceAnagraficaDittaZalveNix: la lunghezza eccede i " + 
					"20 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_StatoDocEasy) && _StatoDocEasy.Length > 50)
	        {
	            throw new Exception("Campo StatoDocEasy: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_SaltaControlliProgrInLotto) && _SaltaControlliProgrInLotto.Length > 1)
	        {
	            throw new Exception("Campo SaltaControlliProgrInLotto: la lunghezza eccede i " + 
					"1 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_Storicizzato) && _Storicizzato.Length > 1)
	        {
	            throw new Exception("Campo Storicizzato: la lunghezza eccede i " + 
					"1 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_CodiceBackup) && _CodiceBackup.Length > 500)
	        {
	            throw new Exception("Campo CodiceBackup: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_Codice) && _PDV_Codice.Length > 150)
	        {
	            throw new Exception("Campo PDV_Codice: la lunghezza eccede i " + 
					"150 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_VersioneSoftware) && _PDV_VersioneSoftware.Length > 50)
	        {
	            throw new Exception("Campo PDV_VersioneSoftware: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_ProduttoreSoftware) && _PDV_ProduttoreSoftware.Length > 150)
	        {
	            throw new Exception("Campo PDV_ProduttoreSoftware: la lunghezza eccede i " + 
					"150 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_Stato) && _PDV_Stato.Length > 50)
	        {
	            throw new Exception("Campo PDV_Stato: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_utente) && _PDV_utente.Length > 500)
	        {
	            throw new Exception("Campo PDV_utente: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_Produttore_Nome) && _PDV_Produttore_Nome.Length > 500)
	        {
	            throw new Exception("Campo PDV_Produttore_Nome: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_Produttore_CodFiscale) && _PDV_Produttore_CodFiscale.Length > 16)
	        {
	            throw new Exception("Campo PDV_Produttore_CodFiscale: la lunghezza eccede i " + 
					"16 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_Destinatario_Nome) && _PDV_Destinatario_Nome.Length > 500)
	        {
	            throw new Exception("Campo PDV_Destinatario_Nome: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDV_Destinatario_CodFiscale) && _PDV_Destinatario_CodFiscale.Length > 16)
	        {
	            throw new Exception("Campo PDV_Destinatario_CodFiscale: la lunghezza eccede i " + 
					"16 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_Codice) && _PDA_Codice.Length > 150)
	        {
	            throw new Exception("Campo PDA_Codice: la lunghezza eccede i " + 
					"150 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_VersioneSoftware) && _PDA_VersioneSoftware.Length > 50)
	        {
	            throw new Exception("Campo PDA_VersioneSoftware: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_ProduttoreSoftware) && _PDA_ProduttoreSoftware.Length > 150)
	        {
	            throw new Exception("Campo PDA_ProduttoreSoftware: la lunghezza eccede i " + 
					"150 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_Stato) && _PDA_Stato.Length > 50)
	        {
	            throw new Exception("Campo PDA_Stato: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_utente) && _PDA_utente.Length > 500)
	        {
	            throw new Exception("Campo PDA_utente: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_ResponsabileConservazione_Nome) && _PDA_ResponsabileConservazione_Nome.Length > 500)
	        {
	            throw new Exception("Campo PDA_ResponsabileConservazione_Nome: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_PDA_ResponsabileConservazione_CodFiscale) && _PDA_PDA_ResponsabileConservazione_CodFiscale.Length > 16)
	        {
	            throw new Exception("Campo PDA_PDA_ResponsabileConservazione_CodFiscale: la lunghezza eccede i " + 
					"16 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_SaltaControlliFirmaValida) && _SaltaControlliFirmaValida.Length > 1)
	        {
	            throw new Exception("Campo SaltaControlliFirmaValida: la lunghezza eccede i " + 
					"1 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_StatoFenberia) && _StatoFenberia.Length > 50)
	        {
	            throw new Exception("Campo StatoFenberia: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_NomePacchettoVersamentoArancia) && _NomePacchettoVersamentoArancia.Length > 50)
	        {
	            throw new Exception("Campo NomePacchettoVersamentoArancia: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_NomeRapportoVersamentoArancia) && _NomeRapportoVersamentoArancia.Length > 50)
	        {
	            throw new Exception("Campo NomeRapportoVersamentoArancia: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_StatoArancia) && _StatoArancia.Length > 50)
	        {
	            throw new Exception("Campo StatoArancia: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_Versione) && _PDA_Versione.Length > 50)
	        {
	            throw new Exception("Campo PDA_Versione: la lunghezza eccede i " + 
					"50 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_ID) && _PDA_ID.Length > 500)
	        {
	            throw new Exception("Campo PDA_ID: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	        if(!string.IsNullOrEmpty(_PDA_NomeFilePIndex) && _PDA_NomeFilePIndex.Length > 500)
	        {
	            throw new Exception("Campo PDA_NomeFilePIndex: la lunghezza eccede i " + 
					"500 caratteri consentiti");
	        }
	    }
		#endregion Costruttori
		#region Util
       /// <summary>
       /// Returns the maximum length of a string column, looked up by exact, case-sensitive name,
       /// with the same limits Verifica uses. ScartiDocEasy gives 0. Every other name gives -1,
       /// including numeric and date columns, RdVFenberia, RdVArancia, and names that are misspelt
       /// or differently cased. So any value below 1 means no limit is recorded here.
       /// </summary>
       public static int GetLength(string campo)
       {
            switch(campo)
            {
	            case "CodiceDitta":
	                return 15;
	            case "CodDescrittivo":
	                return 100;
	            case "ClasseRaggruppamento":
	                return 15;
	            case "Stato":
	                return 1;
	            case "ValoreCampoRottura":
	                return 255;
	            case "CodSupportoArchiviazioneMassa":
	                return 30;
	            case "Note":
	                return 1000;
	            case "ValoreCampoRottura2":
	                return 255;
	            case "SaltaControlliProgrConAltriLotti":
	                return 1;
	            case "NomeXmlPerInvioAPostel":
	                return 255;
	            case "RespintoDaPostel":
	                return 1;
	            case "CodiceAnagraficaDittaZalveNix":
	                return 20;
	            case "StatoDocEasy":
	                return 50;
	            case "ScartiDocEasy":
	                return 0;
	            case "SaltaControlliProgrInLotto":
	                return 1;
	            case "Storicizzato":
	                return 1;
	            case "CodiceBackup":
	                return 500;
	            case "PDV_Codice":
	                return 150;
	            case "PDV_VersioneSoftware":
	                return 50;
	            case "PDV_ProduttoreSoftware":
	                return 150;
	            case "PDV_Stato":
	                return 50;
	            case "PDV_utente":
	                return 500;
	            case "PDV_Produttore_Nome":
	                return 500;
	            case "PDV_Produttore_CodFiscale":
	                return 16;
	            case "PDV_Destinatario_Nome":
	                return 500;
	            case "PDV_Destinatario_CodFiscale":
	                return 16;
	            case "PDA_Codice":
	                return 150;
	            case "PDA_VersioneSoftware":
	                return 50;
	            case "PDA_ProduttoreSoftware":
	                return 150;
	            case "PDA_Stato":
	                return 50;
	            case "PDA_utente":
	                return 500;
	            case "PDA_ResponsabileConservazione_Nome":
	                return 500;
	            case "PDA_PDA_ResponsabileConservazione_CodFiscale":
	                return 16;
	            case "SaltaControlliFirmaValida":
	                return 1;
	            case "StatoFenberia":
	                return 50;
	            case "NomePacchettoVersamentoArancia":
	                return 50;
	            case "NomeRapportoVersamentoArancia":
	                return 50;
	            case "StatoArancia":
	                return 50;
	            case "PDA_Versione":
	                return 50;
	            case "PDA_ID":
	                return 500;
	            case "PDA_NomeFilePIndex":
	                return 500;
	            default:
	                return -1;
	     }
	     }
        /// <summary>
        /// Finds the lotto that comes before codLotto within the same company, TipoDocumento and
        /// ClasseRaggruppamento. The first SQL batch branches on the document type. When
        /// AmmetteControlloProgressivi is 'S', it picks a non-open lotto with a lower Codice, equal
        /// rottura values, and Fine progressives no greater than this lotto's Inizio ones.
        /// Otherwise it takes the highest-coded lotto with Stato 'C' and PDA_Stato
        /// 'PacchettoArchiviato'. If neither finds a row, a fallback runs. On success it writes
        /// CodLottoAntecedente and returns true; on false the ref value is left untouched.
        /// </summary>
        public static bool bGetLottoAntecedente(int codLotto, ref int CodLottoAntecedente)
        {
            //il lotto precedente a quello corrente è solo quello che fa controlli di  progressivi numerici
            string cmd_str = "IF EXISTS (  select * from AS_TipiDocumento_Testata where codice in (  " +
                "select TipoDocumento from AS_Lotti_Testata where(AS_Lotti_Testata.Codice = @CodLotto))  and AmmetteControlloProgressivi = 'S' ) begin";

            // Example for the progressive branch: lotto 50 starts at 101. Lotto 40 ends at 100 and
            // qualifies; lotto 45 ends at 120 and is skipped even though its Codice is lower.
            // Among several qualifiers, the latest InizioProgressivoData wins, then the highest
            // InizioProgressivo.
            cmd_str += " SELECT   top 1      AS_Lotti_Testata_1.Codice  " +
"FROM            AS_Lotti_Testata INNER JOIN " +
"   AS_Lotti_Testata AS AS_Lotti_Testata_1        " +
"ON AS_Lotti_Testata.TipoDocumento = AS_Lotti_Testata_1.TipoDocumento " +
"      AND AS_Lotti_Testata.ClasseRaggruppamento = AS_Lotti_Testata_1.ClasseRaggruppamento " +
"       AND AS_Lotti_Testata.CodiceDitta = AS_Lotti_Testata_1.CodiceDitta  " +
"WHERE " +
"       (AS_Lotti_Testata.Codice =@CodLotto) and " +
"       ( AS_Lotti_Testata_1.Codice <>@CodLotto) and " +
"AS_Lotti_Testata_1.Stato<>'A' \r\n" +
"       and AS_Lotti_Testata_1.Codice < @CodLotto " +
"      and (AS_Lotti_Testata_1.FineProgressivo<=AS_Lotti_Testata.InizioProgressivo " +
"      and AS_Lotti_Testata_1.FineProgressivoData<=AS_Lotti_Testata.InizioProgressivoData " +
"      and AS_Lotti_Testata_1.ValoreCampoRottura=AS_Lotti_Testata.ValoreCampoRottura " +
"      and AS_Lotti_Testata_1.ValoreCampoRottura2=AS_Lotti_Testata.ValoreCampoRottura2)" +
" ORDER BY AS_Lotti_Testata_1.InizioProgressivoData DESC, AS_Lotti_Testata_1.InizioProgressivo DESC ";
            // The ELSE branch ignores progressives and rottura values altogether and orders by
            // Codice alone.
            cmd_str += " END Else begin   " +
" SELECT top 1 AS_Lotti_Testata_1.Codice   " +
" FROM AS_Lotti_Testata INNER JOIN AS_Lotti_Testata AS AS_Lotti_Testata_1 " +
" ON AS_Lotti_Testata.TipoDocumento = AS_Lotti_Testata_1.TipoDocumento " +
" AND AS_Lotti_Testata.ClasseRaggruppamento = AS_Lotti_Testata_1.ClasseRaggruppamento " +
" AND AS_Lotti_Testata.CodiceDitta = AS_Lotti_Testata_1.CodiceDitta  \r\n"+
"    WHERE(AS_Lotti_Testata.Codice = @CodLotto) and AS_Lotti_Testata_1.Stato = 'C' " +
"    and AS_Lotti_Testata_1.Codice < @CodLotto and AS_Lotti_Testata_1.PDA_Stato = 'PacchettoArchiviato' \r\n" +
"    ORDER BY AS_Lotti_Testata_1.Codice DESC " +
"   end";

            SqlCommand cmd = new SqlCommand(cmd_str);
            // The fallback query reuses the same command and its @CodLotto parameter; only
            // CommandText is replaced.
            SqlParameter param = new SqlParameter("@CodLotto", SqlDbType.Int);
            param.Value = codLotto;
            cmd.Parameters.Add(param);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                CodLottoAntecedente = Convert.ToInt32(dt.Rows[0][0]);
                return true;
            }
            else
            {
                //senno
                cmd_str = " SELECT   top 1      AS_Lotti_Testata_1.Codice  " +
"FROM            AS_Lotti_Testata INNER JOIN " +
"   AS_Lotti_Testata AS AS_Lotti_Testata_1        ON AS_Lotti_Testata.TipoDocumento = AS_Lotti_Testata_1.TipoDocumento " +
"      AND AS_Lotti_Testata.ClasseRaggruppamento = AS_Lotti_Testata_1.ClasseRaggruppamento " +
"       AND AS_Lotti_Testata.CodiceDitta = AS_Lotti_Testata_1.CodiceDitta  " +
"WHERE " +
"       (AS_Lotti_Testata.Codice =@CodLotto) and " +
"       ( AS_Lotti_Testata_1.Codice <>@CodLotto) and "+
"AS_Lotti_Testata_1.Stato<>'A' \r\n" +
"       and (AS_Lotti_Testata_1.ValoreCampoRottura<>AS_Lotti_Testata.ValoreCampoRottura or AS_Lotti_Testata_1.ValoreCampoRottura2<>AS_Lotti_Testata.ValoreCampoRottura2) " +
" ORDER BY AS_Lotti_Testata_1.ValoreCampoRottura DESC, AS_Lotti_Testata_1.ValoreCampoRottura2 DESC, " +
"      AS_Lotti_Testata_1.InizioProgressivoData DESC, AS_Lotti_Testata_1.InizioProgressivo DESC";

                // The fallback drops the lower-Codice rule and instead requires at least one
                // rottura value to differ, so it can return a lotto with a higher Codice. Ordering
                // by the rottura values descending puts the greatest such value first, with dates
                // and progressives as tie-breakers.
                cmd.CommandText = cmd_str;
                
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    CodLottoAntecedente = Convert.ToInt32(dt.Rows[0][0]);
                    return true;
                }
            }

            // Reached only when both queries returned no rows; CodLottoAntecedente keeps the value
            // it had on entry.
            return false;
        }

        /// <summary>
        /// Returns true as soon as one FE_Consolle_Notifiche row with Tipo 'S' is linked to the
        /// lotto. Notifications join FE_Consolle on ID_Record, and FE_Consolle joins AS_Lotti_Corpo
        /// on category code and record key. TOP 1 keeps the query to an existence test.
        /// </summary>
        public static bool bLottoConFattureElettronicheConNotificheSDI(int codLotto)
        {
            SqlCommand cmd1= new SqlCommand( "SELECT top 1       FE_Consolle_Notifiche.CodiceCategoria,  FE_Consolle_Notifiche.ChiaveRecordCategoria\r\n" +
"FROM            FE_Consolle_Notifiche INNER JOIN\r\n"+
"                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record INNER JOIN\r\n" +
"                         AS_Lotti_Corpo ON FE_Consolle.CodiceCategoria = AS_Lotti_Corpo.CodCategoria AND FE_Consolle.ChiaveRecordCategoria = AS_Lotti_Corpo.CodCampo\r\n"+
"						 where AS_Lotti_Corpo.CodLotto=@CodLotto and FE_Consolle_Notifiche.Tipo='S' ");
            SqlParameter param = new SqlParameter("@CodLotto", SqlDbType.Int);
            param.Value = codLotto;
            cmd1.Parameters.Add(param);
            DataTable dt = TnetSql.ExecuteReader(cmd1);
            if (dt != null && dt.Rows.Count > 0)
            {
                return true; 
            }
            return false;
        }
        /// <summary> Ritorna le notifiche SDI delle fatture elettroniche presenti nel lotto
        /// </summary>       
        public static DataTable NotificheFattureElettronicheInLotto(int codLotto)
        {
            // Uses the same join and filter as bLottoConFattureElettronicheConNotificheSDI, but
            // returns every matching row. The category and key on both sides are renamed
            // CodCategoria, idCampo, CategoriaFE, idCampoFE and codittaFE, and callers read these
            // aliases.
            SqlCommand cmd = new SqlCommand("SELECT FE_Consolle_Notifiche.CodiceCategoria as CodCategoria,  FE_Consolle_Notifiche.ChiaveRecordCategoria as idCampo\r\n" +
            ",FE_Consolle.CodiceCategoria as CategoriaFE,FE_Consolle.ChiaveRecordCategoria as idCampoFE,\r\n" +
            "FE_Consolle.CodiceDitta as codittaFE\r\n" +
"                         FROM FE_Consolle_Notifiche INNER JOIN\r\n" +
"                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record INNER JOIN\r\n" +
"                         AS_Lotti_Corpo ON FE_Consolle.CodiceCategoria = AS_Lotti_Corpo.CodCategoria AND FE_Consolle.ChiaveRecordCategoria = AS_Lotti_Corpo.CodCampo\r\n" +
"						 where FE_Consolle_Notifiche.Tipo='S' and  AS_Lotti_Corpo.CodLotto=@CodLotto");

            SqlParameter param = new SqlParameter("@CodLotto", SqlDbType.Int);
            param.Value = codLotto;
            cmd.Parameters.Add(param);
            return TnetSql.ExecuteReader(cmd);
        }

      
        /// <summary>
        /// Verifica se esistono notifiche  in lotto senza file xml associato
        /// </summary>       
        public static DataTable ControlloNotificheNonCollegate(int codLotto)
        {
            // ISNULL(FileXml, '') = '' catches both NULL and empty FileXml. Unlike the two queries
            // above, there is no Tipo filter, so a notification of any type counts. The returned
            // DataTable is already filled when the using block disposes the command.
            using (SqlCommand cmd = new SqlCommand(@"SELECT FE_Consolle_Notifiche.CodiceCategoria
	                            ,FE_Consolle_Notifiche.ChiaveRecordCategoria
	                            ,FE_Consolle.NomeFileOriginale
                            FROM FE_Consolle_Notifiche
                            INNER JOIN FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record
                            INNER JOIN AS_Lotti_Corpo ON FE_Consolle.CodiceCategoria = AS_Lotti_Corpo.CodCategoria
	                            AND FE_Consolle.ChiaveRecordCategoria = AS_Lotti_Corpo.CodCampo
                            WHERE ISNULL(FE_Consolle_Notifiche.FileXml, '') = ''
	                            AND AS_Lotti_Corpo.CodLotto = @CodiceLotto"))
            {
                SqlParameter param = new SqlParameter("@CodiceLotto", SqlDbType.Int);
                param.Value = codLotto;
                cmd.Parameters.Add(param);

                return TnetSql.ExecuteReader(cmd);
            }
        }
        #endregion
		#region Query filtrata
	   /// <summary>
	   /// Builds a lotto search from pairs of filter kind and value. Each tipoFiltro argument is
	   /// either the exact, case-sensitive name of a public method on AS_Lotti_Testata_Query, found
	   /// by reflection, or "NessunFiltro" in any case to skip that filter. The company filter and
	   /// the descending Codice order always apply. Every tipoFiltro argument, and every value
	   /// tested with ToString(), must be non-null, because ToString() is called on it.
	   /// </summary>
	   public static AS_Lotti_Testata_Collection GetAllCollectionByFiltri(object par_CodiceDitta,object tipoFiltroCodice,object codice, object tipoFiltroStato, object Stato, object tipoFiltroStatoConservazione, object StatoConservazione, object tipoFiltroStatoWS, object StatoWS, object tipoFiltroStatoArancia, object StatoArancia, object tipoFiltroTipoDocumento, object TipoDocumento, object tipoFiltroDataCreazione, object DataCreazione, object DataCreazioneA, object tipoFiltroDataFirma, object DataFirma, object DataFirmaA, object tipoFiltroDataChiusura, object DataChiusura, object ChiusuraA, object tipoFiltroDittaImpronta, object DittaImpronta, object tipoFiltroAnno, object Anno, object AnnoA, object tipoFiltroClasse, object Classe)
	   {
    	   	AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
    	   	query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
	        query.AddOrderByDesc("Codice");
             
    	   	// The codice value is applied to CodDescrittivo, not to Codice. Unlike the filters
    	   	// below, it is applied even when empty, because no emptiness check is made.
    	   	if (tipoFiltroCodice.ToString().ToLower() != "NessunFiltro".ToLower())
	        {
	           	// GetMethod returns null for an unknown name, which makes Invoke throw
	           	// NullReferenceException, and throws AmbiguousMatchException if the query class
	           	// overloads that name. Exceptions raised by the invoked method arrive wrapped in
	           	// TargetInvocationException.
	           	query.GetType().GetMethod(tipoFiltroCodice.ToString()).Invoke(query, new object[] { "CodDescrittivo", codice});
	        }
	        // Values are tested as trimmed text, so a blank or whitespace-only value skips its
	        // filter even when a filter kind is given.
	        if (tipoFiltroStato.ToString().ToLower() != "NessunFiltro".ToLower()&& !string.IsNullOrEmpty(Stato.ToString().Trim())) 
	        {
	           	query.GetType().GetMethod(tipoFiltroStato.ToString()).Invoke(query, new object[] { "Stato", Stato});
	        }
             
            if (tipoFiltroStatoConservazione.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(StatoConservazione.ToString().Trim()))
            {
                query.GetType().GetMethod(tipoFiltroStatoConservazione.ToString()).Invoke(query, new object[] { "PDA_Stato", StatoConservazione });
            }
            if (tipoFiltroStatoWS.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(StatoWS.ToString().Trim()))
            {
                query.GetType().GetMethod(tipoFiltroStatoWS.ToString()).Invoke(query, new object[] { "StatoDocEasy", StatoWS});
            }
            if (tipoFiltroStatoArancia.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(StatoArancia.ToString().Trim()))
            {
                query.GetType().GetMethod(tipoFiltroStatoArancia.ToString()).Invoke(query, new object[] { "StatoArancia", StatoArancia });
            }   

            if (tipoFiltroTipoDocumento.ToString().ToLower() != "NessunFiltro".ToLower() &&!string.IsNullOrEmpty(TipoDocumento.ToString().Trim()))
            {
                query.GetType().GetMethod(tipoFiltroTipoDocumento.ToString()).Invoke(query, new object[] { "TipoDocumento", TipoDocumento});
            }
            if (tipoFiltroDittaImpronta.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(DittaImpronta.ToString().Trim()))
            {
                query.GetType().GetMethod(tipoFiltroDittaImpronta.ToString()).Invoke(query, new object[] { "CodiceAnagraficaDittaZalveNix", DittaImpronta});
            }    
            if (tipoFiltroClasse.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(Classe.ToString().Trim()))
            {
                query.GetType().GetMethod(tipoFiltroClasse.ToString()).Invoke(query, new object[] { "ClasseRaggruppamento", Classe});
            }
            if (tipoFiltroAnno.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(Anno.ToString().Trim()))
            {
                MethodInfo metodo = query.GetType().GetMethod(tipoFiltroAnno.ToString());
                // Range handling: when the kind is AddWhereBetween (in any case) and the upper
                // value is non-null, the method gets the column, lower value and upper value;
                // otherwise it gets the column and one value. If the method found has a different
                // parameter count from the arguments passed, Invoke throws
                // TargetParameterCountException.
                if (AnnoA != null && tipoFiltroAnno.ToString().ToLower() == "AddWhereBetween".ToLower())
                {
                    metodo.Invoke(query, new object[] { "AnnoImpostaZalveNix", Anno, AnnoA});
                }
                else
                {
                    metodo.Invoke(query, new object[] { "AnnoImpostaZalveNix", Anno});
                }
            }
            // Same range logic for DataCreazione with DataCreazioneA. The values are passed
            // through untouched, so their type and format must suit the invoked query method.
            if (tipoFiltroDataCreazione.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(DataCreazione.ToString().Trim()) )
            {
                MethodInfo metodo = query.GetType().GetMethod(tipoFiltroDataCreazione.ToString());
                if (DataCreazioneA != null && tipoFiltroDataCreazione.ToString().ToLower() == "AddWhereBetween".ToLower())
                {
                    metodo.Invoke(query, new object[] { "DataCreazione",DataCreazione,DataCreazioneA});
                }
                else
                {
                    metodo.Invoke(query, new object[] { "DataCreazione", DataCreazione});
                }
            }
            if (tipoFiltroDataFirma.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(DataFirma.ToString().Trim()))
            {
                MethodInfo metodo = query.GetType().GetMethod(tipoFiltroDataFirma.ToString());
                if (DataFirmaA != null && tipoFiltroDataFirma.ToString().ToLower() == "AddWhereBetween".ToLower())
                {
                    metodo.Invoke(query, new object[] { "DataFirma", DataFirma, DataFirmaA});
                }
                else
                {
                    metodo.Invoke(query, new object[] { "DataFirma", DataFirma});
                }
            }
              // DataChiusura's upper bound comes in through the parameter named ChiusuraA.
              // Otherwise the handling matches the two date filters above.
              if (tipoFiltroDataChiusura.ToString().ToLower() != "NessunFiltro".ToLower() && !string.IsNullOrEmpty(DataChiusura.ToString().Trim()))
            {
                  MethodInfo metodo = query.GetType().GetMethod(tipoFiltroDataChiusura.ToString());
                  if (ChiusuraA != null && tipoFiltroDataChiusura.ToString().ToLower() == "AddWhereBetween".ToLower())
                {
                    metodo.Invoke(query, new object[] { "DataChiusura", DataChiusura, ChiusuraA});
                }
                else
                {
                    metodo.Invoke(query, new object[] { "DataChiusura", DataChiusura});
                }
            }
        // Runs the accumulated query only after all the filters have been added.
        return query.GetCollection();
	   }
		#endregion
        #region[Filtro tipologie WS]
        /// <summary>
        /// Returns the distinct non-null StatoDocEasy values as strings, with no ORDER BY. The list
        /// is empty when there are none or when ExecuteReader returns null.
        /// </summary>
        public static List<String> GetTipiWS()
        {
            DataTable dtTipi = TnetSql.ExecuteReader(@"SELECT distinct     StatoDocEasy     FROM [AS_Lotti_Testata]   where StatoDocEasy is not null ");
            List<String> ListaTipiWS=new List<String>();
            if (dtTipi != null && dtTipi.Rows.Count > 0)
            {
                ListaTipiWS = dtTipi.AsEnumerable().Select(x => x[0].ToString()).ToList();

            }
            return ListaTipiWS;


        }
        #endregion
        /// <summary>
        /// Each Fenberia helper first checks INFORMATION_SCHEMA and does nothing when the column is
        /// missing, so the code also works on databases that lack these columns. The initial update
        /// also clears RdVFenberia.
        /// </summary>
        public static void UpdateStatoFenberiaIniziale(object par_ID_LavorazioneFenberia, object par_StatoFenberia, object par_codiceLotto)
        {
            DataTable dtContoCampi = TnetSql.ExecuteReader(" SELECT column_name" +
            "        FROM INFORMATION_SCHEMA.columns" +
            "        WHERE table_name = 'AS_Lotti_Testata'" +
            "            AND column_name = 'StatoFenberia'");
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return;

            SqlCommand cmd = new SqlCommand("Update AS_Lotti_Testata set ID_LavorazioneFenberia = @ID_LavorazioneFenberia" +
                                                                   " , StatoFenberia= @StatoFenberia" +
                                                                    " , RdVFenberia=null " +
                                                                  " where codice = @Codice");
            // A null ID becomes DBNull. Convert.ToString turns a null status into an empty string,
            // so StatoFenberia is stored as "" rather than NULL. A null lotto code becomes DBNull,
            // which matches no row.
            cmd.Parameters.Add(new SqlParameter("@ID_LavorazioneFenberia", par_ID_LavorazioneFenberia ?? DBNull.Value));
            cmd.Parameters.Add(new SqlParameter("@StatoFenberia", Convert.ToString(par_StatoFenberia)));
            cmd.Parameters.Add(new SqlParameter("@Codice", par_codiceLotto ?? DBNull.Value));
            TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Changes only StatoFenberia, after confirming that column exists. Parameter types are
        /// inferred from the values.
        /// </summary>
        public static void UpdateStatoFenberia(object par_StatoFenberia, object par_codiceLotto)
        {
            DataTable dtContoCampi = TnetSql.ExecuteReader(" SELECT column_name" +
            "        FROM INFORMATION_SCHEMA.columns" +
            "        WHERE table_name = 'AS_Lotti_Testata'" +
            "            AND column_name = 'StatoFenberia'");
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return;

            SqlCommand cmd = new SqlCommand("Update AS_Lotti_Testata set  StatoFenberia= @StatoFenberia" +
                                                                    "  where codice = @Codice");
            cmd.Parameters.Add(new SqlParameter("@StatoFenberia", Convert.ToString(par_StatoFenberia)));
            cmd.Parameters.Add(new SqlParameter("@Codice", par_codiceLotto ?? DBNull.Value));
            TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Checks for the RdVFenberia column rather than StatoFenberia, and stores Convert.ToString
        /// of the value, so null becomes "".
        /// </summary>
        public static void UpdateRdVFenberia(object par_RdVFenberia, object par_codiceLotto)
        {
            DataTable dtContoCampi = TnetSql.ExecuteReader(" SELECT column_name" +
            "        FROM INFORMATION_SCHEMA.columns" +
            "        WHERE table_name = 'AS_Lotti_Testata'" +
            "            AND column_name = 'RdVFenberia'");
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return;

            SqlCommand cmd = new SqlCommand("Update AS_Lotti_Testata set  RdVFenberia= @RdVFenberia" +
                                                                    "  where codice = @Codice");
            cmd.Parameters.Add(new SqlParameter("@RdVFenberia", Convert.ToString(par_RdVFenberia)));
            cmd.Parameters.Add(new SqlParameter("@Codice", par_codiceLotto ?? DBNull.Value));
            TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Returns "" in three cases: the RdVFenberia column is missing, no row has that code, or
        /// the value is NULL. Field&lt;string&gt; maps DBNull to null, and ?? replaces that with
        /// "".
        /// </summary>
        public static string GetRdVFenberia(object par_Codice)
        {
            
            DataTable dtContoCampi = TnetSql.ExecuteReader(" SELECT column_name" +
            "        FROM INFORMATION_SCHEMA.columns" +
            "        WHERE table_name = 'AS_Lotti_Testata'" +
            "            AND column_name = 'RdVFenberia'");
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return "";

            SqlCommand cmd = new SqlCommand("select RdVFenberia from AS_Lotti_Testata" +
                                                                  "   where codice = @Codice");
            cmd.Parameters.Add(new SqlParameter("@Codice", par_Codice ?? DBNull.Value));
            dtContoCampi=TnetSql.ExecuteReader(cmd);
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return "";

            return dtContoCampi.Rows[0].Field<String>(0) ?? "";
        }
        /// <summary>
        /// Returns the value as text: ToString on DBNull gives "", and an int gives its decimal
        /// digits, so 42 becomes "42".
        /// </summary>
        public static string GetID_LavorazioneFenberia(object par_Codice)
        {

            DataTable dtContoCampi = TnetSql.ExecuteReader(" SELECT column_name" +
            "        FROM INFORMATION_SCHEMA.columns" +
            "        WHERE table_name = 'AS_Lotti_Testata'" +
            "            AND column_name = 'ID_LavorazioneFenberia'");
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return "";

            SqlCommand cmd = new SqlCommand("select ID_LavorazioneFenberia from AS_Lotti_Testata" +
                                                                  "   where codice = @Codice");
            cmd.Parameters.Add(new SqlParameter("@Codice", par_Codice ?? DBNull.Value));
            dtContoCampi = TnetSql.ExecuteReader(cmd);
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return "";

            return dtContoCampi.Rows[0]["ID_LavorazioneFenberia"].ToString();
        }
        /// <summary>
        /// Same shape as GetRdVFenberia, applied to StatoFenberia.
        /// </summary>
        public static string GetStatoFenberia(object par_Codice)
        {

            DataTable dtContoCampi = TnetSql.ExecuteReader(" SELECT column_name" +
            "        FROM INFORMATION_SCHEMA.columns" +
            "        WHERE table_name = 'AS_Lotti_Testata'" +
            "            AND column_name = 'StatoFenberia'");
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return "";

            SqlCommand cmd = new SqlCommand("select StatoFenberia from AS_Lotti_Testata" +
                                                                  "   where codice = @Codice");
            cmd.Parameters.Add(new SqlParameter("@Codice", par_Codice ?? DBNull.Value));
            dtContoCampi = TnetSql.ExecuteReader(cmd);
            if (dtContoCampi == null || dtContoCampi.Rows.Count == 0) return "";

            return dtContoCampi.Rows[0].Field<String>(0) ?? "";
        }
        /// <summary>
        /// Uses nested join syntax: AS_Lotti_Testata joins AS_Lotti_Corpo on the lotto code, and
        /// that pair joins FE_Consolle on category and record key. Returns all notification columns
        /// for the lotto where TipoSDI is set and NomeFileOriginale is NULL or empty.
        /// </summary>
        public static DataTable GetNotificheSDISenzaNomefile(object par_CodiceLotto)
        {



            SqlCommand cmd = new SqlCommand("SELECT         FE_Consolle_Notifiche.*\r\n" +
"FROM            FE_Consolle_Notifiche INNER JOIN\r\n" +
"                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record INNER JOIN\r\n" +
"                         AS_Lotti_Testata INNER JOIN\r\n" +
"                         AS_Lotti_Corpo \r\n" +
"\t\t\t\t\t\t ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto \r\n" +
"\t\t\t\t\t\t ON FE_Consolle.CodiceCategoria = AS_Lotti_Corpo.CodCategoria \r\n" +
"\t\t\t\t\t\t AND FE_Consolle.ChiaveRecordCategoria = AS_Lotti_Corpo.CodCampo\r\n" +
"\t\t\t\t\t\t where \r\n" +
"\t\t\t\t\t\t FE_Consolle_Notifiche.TipoSDI is not null\r\n" +
"\t\t\t\t\t\t and ISNULL(FE_Consolle_Notifiche.NomeFileOriginale,'')=''\r\n" +
"\t\t\t\t\t\t and AS_Lotti_Testata.Codice=@codiceLotto");

            // The lotto code parameter is typed Int, so the argument must convert to an int when
            // the command runs.
            SqlParameter param = new SqlParameter("@codiceLotto", par_CodiceLotto);
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);
            return TnetSql.ExecuteReader(cmd);

        }

        /// <summary>
        /// Returns the distinct non-null AnnoImpostaZalveNix values, newest first, converted to
        /// strings.
        /// </summary>
        public static List<String> GetAnniLotti()
        {
            DataTable dtAnni = TnetSql.ExecuteReader(@"SELECT distinct     AnnoImpostaZalveNix     FROM [AS_Lotti_Testata]   where AnnoImpostaZalveNix is not null order by  AnnoImpostaZalveNix Desc");
            List<String> ListaAnni= new List<String>();
            if (dtAnni != null && dtAnni.Rows.Count > 0)
            {
                ListaAnni = dtAnni.AsEnumerable().Select(x => x[0].ToString()).ToList();

            }
            return ListaAnni;


        }
        /// <summary>
        /// Works like GetTipiWS, but for StatoArancia.
        /// </summary>
        public static List<String> GetTipiArancia()
        {
            DataTable  dtTipi = TnetSql.ExecuteReader(@"SELECT distinct  StatoArancia  FROM [AS_Lotti_Testata]   where StatoArancia is not null ");
            List<String> ListaTipiArancia = new List<String>();
            if (dtTipi != null && dtTipi.Rows.Count > 0)
            {
                ListaTipiArancia = dtTipi.AsEnumerable().Select(x => x[0].ToString()).ToList();

            }
            return ListaTipiArancia;


        }
        /// <summary>
        /// Finds a free CodDescrittivo by appending a numeric suffix. Numbers below 100 are padded
        /// to two digits and larger ones to at least three, so 7 gives "_07", 123 gives "_123" and
        /// 1000 gives "_1000". If a row of any company already has that description, the method
        /// recurses with the next number, one query per attempt. With "X_01" and "X_02" taken, a
        /// start of 1 returns "X_03". The first assignment is replaced in both branches.
        /// </summary>
        private static string GetDescrizioneLotto(string sDesc,int idPartenza)
        {
            string s_retVal = sDesc + "_" + idPartenza.ToString();
            if (idPartenza < 100)
            {
                s_retVal= sDesc + "_" + idPartenza.ToString("D2");            
            }
            else
            {
                s_retVal = sDesc + "_" + idPartenza.ToString("D3");
                
            }

            SqlCommand cmd = new SqlCommand("select * from " +
          "  AS_Lotti_Testata where CodDescrittivo=@CodDescrittivo");
            cmd.Parameters.Add(new SqlParameter("@CodDescrittivo", s_retVal));
            DataTable dtStessaDescrizione = TnetSql.ExecuteReader(cmd);
            if (dtStessaDescrizione == null || dtStessaDescrizione.Rows.Count == 0) return s_retVal;

            return GetDescrizioneLotto( sDesc,  (idPartenza+1));
        }

        /// <summary>
        /// Splits one lotto into new lotti of NumeroDocInLotto documents each. It reads the lotto's
        /// documents from the per-category tables ordered by progressive value. Every
        /// NumeroDocInLotto documents, it inserts a copy of the original header with a new Codice
        /// and description; it then moves each document into the current new lotto and updates that
        /// lotto's bounds. Finally it deletes the original body rows and header. Nothing runs in a
        /// transaction: if an error occurs before the header delete, ResetSpezzaLotti removes the
        /// lotti created so far, Errore gets the message, and the method returns false.
        /// </summary>
        public static bool SpezzaLotto(int codLottoOriginale,string DescLotto, int NumeroDocInLotto, ref string Errore)
        {
            // Collects the code of each lotto inserted so far. ResetSpezzaLotti deletes these if a
            // later step throws.
            List<int> LottiInserite = new List<int>();

            try
            {


        

            //0)--Trova la tipologia di lotto del lotto corrente (prospettiva di riferimento)
            //         -Se è di tipo progressivo numerico, usa il progressivo numerico
            //         -Altrimenti usa la data primo documento
            //         -Errore se nessuno dei due

                DataTable dtCampiProgressivo = TnetSql.ExecuteReader("SELECT DISTINCT    AS_TipiDocumento_Corpo.CodCampo,   AS_TipiDocumento_Corpo.ProgressivoNumerico,   AS_TipiDocumento_Testata.Codice,   AS_Lotti_Corpo.CodCategoria,   TestataProspettiva.Descrizione,   StrutturaProspettive.Nome,   AS_CampiCategorie.CodCampoCategoria,   AS_CampiCategorie.CodCampoTipoDocumento  FROM AS_TipiDocumento_Corpo INNER JOIN AS_TipiDocumento_Testata ON AS_TipiDocumento_Corpo.CodTipoDocumento = AS_TipiDocumento_Testata.Codice    INNER JOIN AS_Lotti_Testata INNER JOIN AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto ON AS_TipiDocumento_Testata.Codice = AS_Lotti_Testata.TipoDocumento    INNER JOIN TestataProspettiva ON AS_Lotti_Corpo.CodCategoria = TestataProspettiva.Codice INNER JOIN        AS_CampiCategorie ON AS_Lotti_Corpo.CodCategoria = AS_CampiCategorie.CodCategoria AND AS_TipiDocumento_Corpo.CodCampo = AS_CampiCategorie.CodCampoTipoDocumento INNER JOIN        StrutturaProspettive ON TestataProspettiva.Codice = StrutturaProspettive.CodScheda AND AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda AND         AS_CampiCategorie.CodCampoCategoria = StrutturaProspettive.NumCampo  WHERE (AS_Lotti_Testata.Codice = " + codLottoOriginale.ToString() + ") AND  ( (AS_TipiDocumento_Corpo.ProgressivoNumerico = N'S') OR     (AS_TipiDocumento_Corpo.ProgressivoDataDa = N'S') OR (AS_TipiDocumento_Corpo.ProgressivoDataA = N'S'))");
                // The query above returns the fields of the lotto's document type that are flagged
                // as a numeric progressive or as a date-from or date-to progressive. Each row also
                // carries the category's Descrizione and the structure column Nome that the field
                // maps to. With no row there is nothing to order the documents by, so the split is
                // refused.
                if (dtCampiProgressivo == null || dtCampiProgressivo.Rows.Count == 0) 
                {
                    Errore = "Attenzione non è stato possibile determinare il campo progressivo per il lotto";
                    return false;
                }

                // Only the first row decides whether the split uses numeric or date progressives.
                // Rows for other fields are still used to build the document query.
                Boolean progNum =(dtCampiProgressivo.Rows[0]["ProgressivoNumerico"].ToString().ToLower() == "S".ToLower());

                //1)Genera per ogni campo progressivo utile a identificare i documenti dei lotti s_Progressivo che corrisponde al campo aggiunto a tutti i campi distinti di progressivi del lotto - strutture create in fase di controllo con P_ccc (campi numerici) o I_ccc (campi data) - esempio P_Numero documenti
                String s_query = "";
                bool primo = true;
                foreach (DataRow dr in dtCampiProgressivo.Rows)
                {
                    // The per-category table name is "P_" followed by the category's Descrizione,
                    // in brackets, and the progressive column is the structure's Nome, also in
                    // brackets. Each row adds one SELECT to the UNION.
                    string progProspettiva = "P_" + dr["Descrizione"]?.ToString();
                    string progCampo ="[" + dr["Nome"]?.ToString() + "]";

                    if (!primo)
                    {
                        s_query = s_query + " union ";
                    }
                    else primo = false;
                    // Each branch returns the progressive value as "progressivo" plus all
                    // AS_Lotti_Corpo columns, restricted to this lotto and category, so the
                    // branches need compatible column types. UNION also drops rows that are
                    // identical in every column.
                    s_query = s_query + " SELECT " + progCampo + " as progressivo ,AS_Lotti_Corpo.*  FROM   [" +
      progProspettiva + "]  tabCat INNER JOIN   AS_Lotti_Corpo ON tabCat.IdCampo = AS_Lotti_Corpo.CodCampo  WHERE  (AS_Lotti_Corpo.CodLotto =  " +
       codLottoOriginale.ToString() + ")and CodCategoria=" + dr["CodCategoria"]?.ToString();
                }

                // Wrapping the union lets one ORDER BY sort the whole set by progressivo.
                s_query = "select * from (" + s_query + ") as A order by progressivo";
                //2)Estrae i documenti del lotto ordinati per campo progressivo
                 DataTable dtDocumentiInLotto = TnetSql.ExecuteReader(s_query);
                int ProgContInserite = 0;
                int NumLotto = 0;
                // Equal counts are accepted and produce a single new lotto. For example, 7
                // documents with NumeroDocInLotto 3 produce lotti of 3, 3 and 1, while 2 documents
                // with 3 requested are refused. A NumeroDocInLotto of 0 passes this test, and
                // because the counter below then never returns to 0, every document goes into one
                // new lotto.
                if (dtDocumentiInLotto.Rows.Count < NumeroDocInLotto)
                {
                    Errore = "Il  lotto  '" + DescLotto + "' contiene numero: " + dtDocumentiInLotto.Rows.Count.ToString()+ " documenti, non possibile creare dei lotti di " +NumeroDocInLotto.ToString()+ " documenti";
                    return false;
                }
                int CodLottoDestinazione = 0;
                 

                //Spezza (rotture di documenti eleggibili ai lotti: opzione di spezzamento a N documenti)
                foreach (DataRow dr in dtDocumentiInLotto.Rows)
                {
                    //e inserisce in una nuova posizione del registro lotti
                    if (ProgContInserite == 0)
                    {
                        // A new lotto starts here. Its description gets suffix NumLotto, or the
                        // next free one, and its code is one above the current maximum.
                        CodLottoDestinazione = 0;
                        NumLotto++;
                        // ogni NumeroDocInLotto documenti:
                        //       - inserisce un nuovo lotto (AS_Lotti_Testata) copiando il lotto originale
                        //       - imposta il campo inizio progressivo del nuovo lotto con il valore del campo progressivo corrente 
                        //       - il nuovo lotto è quello da utilizzare
                        string descNuovoLotto = GetDescrizioneLotto(DescLotto, NumLotto);
                        //richiedi il massimo
                        CodLottoDestinazione = GetMax() + 1;
                        //esegui l'inserimento con il massimo +1
                        //inserisco nel nuovo lotto e imposto le date di progressivi del nuovo 
                        //lotto con la data prorgressiva del documento attuale e non del vecchio 
                        //lotto
                        SqlCommand cmdInsert = new SqlCommand(@"INSERT INTO [AS_Lotti_Testata] " +
       " ([Codice],[CodiceDitta],[CodDescrittivo],[TipoDocumento] " +
       ",[ClasseRaggruppamento] ,[Stato]  " +
       ",[DataCreazione],[DataChiusura]  " +
       ",[DataFirma],[InizioProgressivo],[FineProgressivo],[InizioProgressivoData] " +
       " ,[FineProgressivoData],[ValoreCampoRottura],[CodSupportoArchiviazioneMassa] " +
       ",[Note],[ValoreCampoRottura2]  " +
       " ,[SaltaControlliProgrConAltriLotti],[NomeXmlPerInvioAPostel] " +
       ",[RespintoDaPostel]  " +
       " ,[AnnoImpostaZalveNix],[CodiceAnagraficaDittaZalveNix] " +
       ",[StatoDocEasy],[ScartiDocEasy] " +
       ",[SaltaControlliProgrInLotto] )" +
   " SELECT " + CodLottoDestinazione.ToString() + ",[CodiceDitta],@CodDescrittivo,[TipoDocumento]" +
   ",[ClasseRaggruppamento] " +
   ",[Stato]  " +
   ",[DataCreazione],[DataChiusura],[DataFirma],[InizioProgressivo],[FineProgressivo],[InizioProgressivoData] " +
   " ,[FineProgressivoData],[ValoreCampoRottura],[CodSupportoArchiviazioneMassa] " +
   ",[Note],[ValoreCampoRottura2]  " +
   " ,[SaltaControlliProgrConAltriLotti],[NomeXmlPerInvioAPostel] " +
   ",[RespintoDaPostel]  " +
   " ,[AnnoImpostaZalveNix],[CodiceAnagraficaDittaZalveNix] " +
   ",[StatoDocEasy],[ScartiDocEasy] " +
   ",[SaltaControlliProgrInLotto] " +
   " FROM [dbo].[AS_Lotti_Testata]  where [Codice]=" + codLottoOriginale.ToString());
                        // The INSERT ... SELECT copies the listed columns, up to
                        // SaltaControlliProgrInLotto, from the original header and sets the new
                        // code and description. Unlisted columns such as Storicizzato,
                        // CodiceBackup and the PDV_/PDA_ columns get whatever the table assigns to
                        // an omitted column.
                        cmdInsert.Parameters.Add(new SqlParameter("@CodDescrittivo", descNuovoLotto));
                        TnetSql.ExecuteNonQuery(cmdInsert);
                        LottiInserite.Add(CodLottoDestinazione);
                    // The copied bounds are replaced at once: the start becomes the current
                    // document's value and the end is reset to 0 or the year-1900 date. In the
                    // date branch the value is written as the DataRow value's ToString() text
                    // inside quotes, so SQL Server must be able to read that text as a date under
                    // its language settings.
                    if (progNum)
                    {
                        //se numerico
                        TnetSql.ExecuteNonQuery("update AS_Lotti_Testata set "+
                            " InizioProgressivo=" + dr["progressivo"]?.ToString()+ ",FineProgressivo=0 "+
                            " where [Codice]=" + CodLottoDestinazione.ToString()); 
                    }
                    else
                    {
                        //se di data

                        TnetSql.ExecuteNonQuery("update AS_Lotti_Testata set " +
                           " InizioProgressivoData='" + dr["progressivo"]?.ToString() + "',FineProgressivoData='01/01/1900' " +
                           " where [Codice]=" + CodLottoDestinazione.ToString());
                    }

                }
                    //inserisce documento progessivo corrente
                    TnetSql.ExecuteNonQuery("INSERT INTO [AS_Lotti_Corpo] " +
                    " ([CodLotto]        " +
                    ",  [CodCategoria]         " +
                    ",     [CodCampo]" +
                    ",[RespintoDaPostel])" +
                    "       VALUES                (" +
                    CodLottoDestinazione.ToString() + "," + dr["CodCategoria"]?.ToString() + "," + 
                    dr["CodCampo"]?.ToString()+ ",'" + dr["RespintoDaPostel"]?.ToString() + "')");

                    //salva valore in fine progressivo corrente
                    if (progNum)
                    {
                        //se numerico
                        TnetSql.ExecuteNonQuery("update AS_Lotti_Testata set " +
                            " FineProgressivo=" + dr["progressivo"]?.ToString() + 
                            " where [Codice]=" + CodLottoDestinazione.ToString());
                    }
                    else
                    {
                        //se di data

                        TnetSql.ExecuteNonQuery("update AS_Lotti_Testata set " +
                           " FineProgressivoData='" + dr["progressivo"]?.ToString() + 
                           "' where [Codice]=" + CodLottoDestinazione.ToString());
                    }

                    // Each document has just set the lotto's end bound to its own progressive
                    // value. Because the rows are sorted ascending, the bound ends as the highest
                    // value in the lotto. The counter wraps to 0 after NumeroDocInLotto documents,
                    // so the next document opens a new lotto.
                    ProgContInserite++;
                if (ProgContInserite==NumeroDocInLotto)
                {
                   ProgContInserite = 0;               
                }
            }

                //I documenti vengono rimossi dal lotto originale
                TnetSql.ExecuteNonQuery("Delete AS_Lotti_Corpo where CodLotto=" + codLottoOriginale.ToString());
             

            }
            catch (Exception ex)
            {
                 
                // Removes the new lotti and their body rows. The original's body rows are deleted
                // only as the last step of the try, so they are still present when any earlier
                // step fails. Errore receives the full exception text, stack trace included.
                ResetSpezzaLotti(LottiInserite);
                Errore = "Errore in fase di spezzamento lotti. Err: " + ex.ToString();
                return false;
            }
            try
            {
                // The original header is deleted in a separate step. If only this step fails, the
                // split stands, and the message says the original lotto has to be removed by hand.
                TnetSql.ExecuteNonQuery("Delete AS_Lotti_Testata where Codice=" + codLottoOriginale.ToString());

                return true;
            }
            catch (Exception ex)
            {
                Errore = "Errore in fase di spezzamento lotti. I lotti spezzati sono stati creati e i documenti associati ai nuovi lotti. Cancellare manualmente il lotto originale. Err: " + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// For each created code, deletes the body rows before the header row, each with its own
        /// statement. An exception here propagates out of SpezzaLotto's catch block.
        /// </summary>
        private static void ResetSpezzaLotti(List<int> lLottiDaEliminare)
        {
            foreach(int i in lLottiDaEliminare )
            {
                TnetSql.ExecuteNonQuery("Delete AS_Lotti_Corpo where CodLotto=" + i.ToString());
				TnetSql.ExecuteNonQuery("Delete AS_Lotti_Testata where Codice=" + i.ToString());
			}

        }
        #region Query per registri lotti
        /// <summary>
        /// Returns the distinct tax years from the previous calendar year onward, using the
        /// database server's clock: on a server in year Y it returns Y-1, Y and any later years
        /// present. The list is empty when there are none.
        /// </summary>
        public static List<int> GetAnnoImposta()
        {
            DataTable dtAnniImposta = TnetSql.ExecuteReader("  SELECT distinct AnnoImpostaZalveNix FROM " +
            " AS_Lotti_Testata  where AnnoImpostaZalveNix>= year(GETDATE())-1 ");

            if (dtAnniImposta != null && dtAnniImposta.Rows.Count > 0)
            {
                // Each distinct year is converted to int. NULL years never reach this point,
                // because comparing NULL with a number is never true in the WHERE clause.
                return dtAnniImposta.AsEnumerable().Select(row => Convert.ToInt32(row[0])).ToList();
            }
            return new List<int>();
        }

        /// <summary>
        /// Lists signed ('F') and closed ('C') batches for the year that were not rejected,
        /// counting their files. Rows whose type has TipoDocZalveNix 13 are kept only for the
        /// current year, or for the previous year up to September.
        /// </summary>
        public static DataTable GetLottiNonElborati(int Anno,String CodDitta)
        {
           // Anno is concatenated as an integer's text, while CodDitta is a parameter. The LEFT
           // joins keep lotti that lack body rows, a matching type, a class or a company record.
           // COUNT of AS_Lotti_Corpo.CodLotto counts only matched body rows, so an empty lotto
           // shows 0. Missing type or class codes appear as N'-1', and dates use CONVERT style
           // 101. When the type join finds nothing, TipoDocZalveNix is NULL, "<> 13" is unknown,
           // and the row survives only through the year conditions.
           SqlCommand cmd = new SqlCommand(@"SELECT     'false' AS Selezionato, AS_Lotti_Testata.Codice, AS_Lotti_Testata.CodDescrittivo AS Descrizione, AS_ClassiRaggruppamento.Descrizione AS DescrizioneClasse,
                      CASE AS_Lotti_Testata.Stato WHEN 'F' THEN 'FIRMATO' WHEN 'C' THEN 'CHIUSO' ELSE '-' END AS Stato, CONVERT(varchar, AS_Lotti_Testata.DataCreazione, 101) AS DataCreazione,
                      CONVERT(varchar, AS_Lotti_Testata.DataChiusura, 101) AS DataChiusura, CONVERT(varchar, AS_Lotti_Testata.DataFirma, 101) AS DataFirma,
                      AS_ZalveNix_AnagrafiDitte.Descrizione AS DittaImpInf, AS_ZalveNix_AnagrafiDitte.Codice AS CodiceDittaImpInf, AS_TipiDocumento_Testata.Descrizione AS TipoDocumento,
                      ISNULL(AS_TipiDocumento_Testata.Codice, N'-1') AS CodiceTipo, ISNULL(AS_ClassiRaggruppamento.Codice, N'-1') AS CodiceClasse, COUNT(AS_Lotti_Corpo.CodLotto) AS NumeroFile,
                      AS_TipiDocumento_Testata.TipoDocZalveNix 
FROM         AS_Lotti_Testata LEFT OUTER JOIN
                      AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto LEFT OUTER JOIN
                      AS_TipiDocumento_Testata ON AS_Lotti_Testata.TipoDocumento = AS_TipiDocumento_Testata.Codice LEFT OUTER JOIN
                      AS_ZalveNix_AnagrafiDitte ON AS_Lotti_Testata.CodiceAnagraficaDittaZalveNix = AS_ZalveNix_AnagrafiDitte.Codice LEFT OUTER JOIN
                      AS_ClassiRaggruppamento ON AS_Lotti_Testata.ClasseRaggruppamento = AS_ClassiRaggruppamento.Codice 
WHERE     (AS_Lotti_Testata.AnnoImpostaZalveNix = " + Anno.ToString() + ") AND (AS_Lotti_Testata.RespintoDaPostel = 'N') AND (AS_Lotti_Testata.Stato IN ( 'F','C'))" +
           " AND (AS_Lotti_Testata.CodiceDitta = @CodDitta)"+
           @" and 
              (
                   (AS_TipiDocumento_Testata.TipoDocZalveNix<>13)  
		          or (AS_Lotti_Testata.AnnoImpostaZalveNix=year(GETDATE()))
                or( AS_Lotti_Testata.AnnoImpostaZalveNix=(year(GETDATE())-1) and   MONTH(GETDATE())<=9)
            ) 
    GROUP BY AS_Lotti_Testata.Codice, AS_Lotti_Testata.CodDescrittivo, AS_ClassiRaggruppamento.Descrizione,
          AS_Lotti_Testata.Stato, AS_Lotti_Testata.DataCreazione, AS_Lotti_Testata.DataChiusura, 
           AS_Lotti_Testata.DataFirma, AS_ZalveNix_AnagrafiDitte.Descrizione, AS_ZalveNix_AnagrafiDitte.Codice, 
          AS_TipiDocumento_Testata.Descrizione, AS_TipiDocumento_Testata.Codice, 
          AS_ClassiRaggruppamento.Codice, AS_TipiDocumento_Testata.TipoDocZalveNix, 
 AS_TipiDocumento_Testata.TipoDocZalveNix ");
           // A null CodDitta is sent as "", which matches only lotti with an empty company code.
           cmd.Parameters.Add(new SqlParameter("@CodDitta", CodDitta ?? ""));
           return TnetSql.ExecuteReader(cmd);


        }
        #endregion Query per registri lotti
        /// <summary>
        /// Returns the highest Codice, or 0 on an empty table thanks to isnull. Field&lt;int&gt;
        /// requires an int column, and the value then goes to text and back to an int.
        /// </summary>
        public static int GetMax()
        {
            return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT  isnull(max(codice),0) AS massimo FROM " +
            " AS_Lotti_Testata ").Rows[0].Field<int>(0).ToString()); 

        }
      
		#region Query di controllo
       /// <summary>
       /// Returns true when no row of any company has this CodDescrittivo. When par_Codice is
       /// given, the row with that Codice is ignored, so a lotto being edited is not counted
       /// against its own description.
       /// </summary>
       public static bool ChekcodDescrittivoUnivoco(object par_CodDescrittivo, object par_Codice)
       {
           AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
           query.AddWhereUguale("CodDescrittivo",par_CodDescrittivo); 
	if(par_Codice!=null)
           {
                query.AddWhereDiverso("Codice",par_Codice); 
           }
	return(query.GetCollection().Count==0);
       }
       /// <summary>
       /// Returns true when at least one lotto references the grouping class.
       /// </summary>
       public static bool bCodClasseRaggruppamentoUtilizzato(object par_CodClasseRaggruppamento)
       {
           AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
           query.AddWhereUguale("ClasseRaggruppamento", par_CodClasseRaggruppamento); 
	        return(query.GetCollection().Count!=0);
       }
		/// <summary>
		/// Returns true when no other lotto with Stato 'A' exists for the same TipoDocumento,
		/// ClasseRaggruppamento and company. When par_Codice is given it is excluded, so the lotto
		/// being checked does not count against itself.
		/// </summary>
		public static bool CheckLottoApertoValido(object par_Codice, object par_TipoDocumento, object par_ClasseRaggruppamento, object par_CodiceDitta)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
	        if(par_Codice!=null)
           {
                query.AddWhereDiverso("Codice",par_Codice); 
           }
	        
           query.AddWhereUguale("TipoDocumento", par_TipoDocumento); 
           query.AddWhereUguale("ClasseRaggruppamento", par_ClasseRaggruppamento); 
           query.AddWhereUguale("Stato", "A"); 
           query.AddWhereUguale("CodiceDitta", par_CodiceDitta); 
	        return(query.GetCollection().Count==0);
        }
        /// <summary>
        /// Returns "A" when par_Codice is null or no row matches; otherwise returns the row's
        /// Stato.
        /// </summary>
        public static String GetStatoLotto(object par_Codice)
        {
         String stato="A";

            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
	        if(par_Codice!=null)
           {
                query.AddWhereUguale("Codice",par_Codice); 
               AS_Lotti_Testata_Collection coll=query.GetCollection();
               if (coll.Count>0)
               {
                   stato = coll[0].Stato;                
               }



           }

            return stato;

        }

        /// <summary>
        /// Despite the name, this filters on CodiceAnagraficaDittaZalveNix. The
        /// GetByCodiceDittaBusiness overloads filter on CodiceDitta instead.
        /// </summary>
        public static AS_Lotti_Testata_Collection GetByCodiceDitta(object par_CodiceAnagraficaDittaZalveNix)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
	        query.AddWhereUguale("CodiceAnagraficaDittaZalveNix", par_CodiceAnagraficaDittaZalveNix); 
	        return(query.GetCollection());
        }
        public static AS_Lotti_Testata_Collection GetByCodiceDittaBusiness(object par_CodiceDitta)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            return (query.GetCollection());
        }
        /// <summary>
        /// Adds a Stato equality to the company filter.
        /// </summary>
        public static AS_Lotti_Testata_Collection GetByCodiceDittaBusiness(object par_CodiceDitta,object par_stato)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            query.AddWhereUguale("Stato", par_stato);
            return (query.GetCollection());
        }
        /// <summary>
        /// Ritorna tutti i lotti con stato firmato e non riversati globalmente
        /// ordinati per ditta
        /// </summary>
        /// <returns></returns>
        public static AS_Lotti_Testata_Collection GetFirmatiNonRiversati()
        {
            // Selects lotti with Stato 'F' and PDA_Stato equal to the empty string, sorted by
            // company code.
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            query.AddWhereUguale("Stato", "F");
            query.AddWhereUguale("PDA_Stato", "");
            query.AddOrderBy("CodiceDitta");
            return (query.GetCollection());
        }
        /// <summary>
        /// Returns all lotti of one company, highest Codice first. The parameterless overload reads
        /// every company.
        /// </summary>
        public static AS_Lotti_Testata_Collection GetAllCollection(object par_CodiceDitta)
        {
		AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
        		query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
 	        query.AddOrderByDesc("Codice");
             return (query.GetCollection());
        }
        #region[Filtro Codici lotti]
        /// <summary>
        /// The filter string is split on commas without trimming, so "3,7,12" yields three codes
        /// passed as strings to AddWhereIn. A null string throws NullReferenceException on Split.
        /// </summary>
        public static AS_Lotti_Testata_Collection GetbyFiltroCodLotti(object par_CodiceDitta, string par_FiltroIn)
        {
            string[] codici = par_FiltroIn.Split(',');
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            query.AddWhereIn("Codice", codici);
            return (query.GetCollection());
        }

        public static AS_Lotti_Testata_Collection GetbyCodDescrittivo(object par_CodiceDitta, string par_CodDescrittivo)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            query.AddWhereUguale("CodDescrittivo", par_CodDescrittivo);
            return (query.GetCollection());
        }

        #endregion
        public static AS_Lotti_Testata_Collection GetAllFirmatiOrArchiviati(object par_CodiceDitta)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            // Added as raw SQL, with the parentheses keeping the OR grouped as one condition next
            // to the company filter.
            query.AddWhereSql("(Stato='F' or PDA_Stato='PacchettoArchiviato' )");
            return (query.GetCollection());
        }

        public static AS_Lotti_Testata_Collection GetAllCollection(object par_CodiceDitta,string par_Stato)
        {
		    AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            query.AddWhereUguale("Stato", par_Stato);
           return (query.GetCollection());
        }
		/// <summary>
		/// Returns the nearest earlier lotto with the same company, type and class, Stato 'C' or
		/// 'F', Codice below parCodice and, optionally, the same rottura values, taking the highest
		/// Codice first. For example, with matching codes 10, 14 and 20 and parCodice 14,
		/// GetPrecedente returns 10 and GetSuccessivo returns 20. Returns null when there is none.
		/// </summary>
		public static AS_Lotti_Testata GetPrecedente(object par_CodiceDitta,object par_TipoDocumento,object parClasseRaggruppamento,object parCodice, Boolean AddValoreRottura1,object parValoreCampoRottura, Boolean AddValoreRottura2,object parValoreCampoRottura2)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
	        query.AddWhereUguale("CodiceDitta", par_CodiceDitta); 
	        // Only 'C' and 'F' are accepted, so open lotti in state 'A' are never returned as
	        // neighbours.
	        query.AddWhereIn("Stato", "C", "F");
	        query.AddWhereUguale("TipoDocumento", par_TipoDocumento); 
	        query.AddWhereUguale("ClasseRaggruppamento", parClasseRaggruppamento); 
	        query.AddWhereMinore("Codice",parCodice); 
            if (AddValoreRottura1)
            {
                query.AddWhereUguale("ValoreCampoRottura", parValoreCampoRottura);
            }
            if (AddValoreRottura2)
            {
                query.AddWhereUguale("ValoreCampoRottura2", parValoreCampoRottura2);
            }
            
	        query.AddOrderByDesc("Codice");
	        AS_Lotti_Testata_Collection coll = query.GetCollection();
	        if(coll.Count>0)
	        {
	            return coll[0];
	        }
	        return null;
        }
        /// <summary>
        /// Mirror image of GetPrecedente: the Codice must be above parCodice, and the lowest one
        /// comes first.
        /// </summary>
        public static AS_Lotti_Testata GetSuccessivo(object par_CodiceDitta,object par_TipoDocumento,object parClasseRaggruppamento,object parCodice, Boolean AddValoreRottura1, object parValoreCampoRottura, Boolean AddValoreRottura2,object parValoreCampoRottura2)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
	    query.AddWhereUguale("CodiceDitta", par_CodiceDitta); 
	        query.AddWhereIn("Stato", "C", "F");
	        query.AddWhereUguale("TipoDocumento", par_TipoDocumento); 
	        query.AddWhereUguale("ClasseRaggruppamento", parClasseRaggruppamento); 
	        query.AddWhereMaggiore("Codice",parCodice); 
            if (AddValoreRottura1)
            {
                query.AddWhereUguale("ValoreCampoRottura", parValoreCampoRottura);
            }
            if (AddValoreRottura2)
            {
                query.AddWhereUguale("ValoreCampoRottura2", parValoreCampoRottura2);
            }
	        query.AddOrderBy("Codice");
	        AS_Lotti_Testata_Collection coll = query.GetCollection();
	        if(coll.Count>0)
	        {
	            return coll[0];
	        }
	        return null;
        }
		/// <summary>
		/// Returns the first open lotto for the company, type and class, or null. No order is
		/// added, so when several open lotti match, the one returned is whichever the query yields
		/// first.
		/// </summary>
		public static AS_Lotti_Testata GetByTipoDocumentoClasseRagg(object par_CodiceDitta,object par_TipoDocumento,object parClasseRaggruppamento)
        {
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
	        query.AddWhereUguale("CodiceDitta", par_CodiceDitta); 
	        query.AddWhereUguale("Stato", "A"); 
	        query.AddWhereUguale("TipoDocumento", par_TipoDocumento); 
	        query.AddWhereUguale("ClasseRaggruppamento", parClasseRaggruppamento); 
	        AS_Lotti_Testata_Collection coll = query.GetCollection();
	        if(coll.Count>0)
	        {
	            return coll[0];
	        }
	        return null;
        }
		#endregion
		#region Cascate
		/// <summary>
		/// Deletes the lotto's body rows, then its AS_DirittiLotti rows, then the header, queued in
		/// this order in one TnetSqlCommandCollection handed to TnetSql.ExecuteTransaction. Returns
		/// 1 on success and -1 on any exception, which is swallowed without detail.
		/// </summary>
		public int DeleteCascate()
	    {
	        try
	        {
			    TnetSqlCommandCollection l_coll = new TnetSqlCommandCollection();
                SqlCommand cmd0 = new SqlCommand();
			    #region Codice
			    SqlParameter param0;
		        if(_Codice == null)
			    {
				    param0 = new SqlParameter("@Codice", DBNull.Value);
			    }
			    else
			    {
				    param0 = new SqlParameter("@Codice", _Codice);
			    }
			    param0.SqlDbType = SqlDbType.Int;
		        cmd0.Parameters.Add(param0);
		        #endregion
			    cmd0.CommandText = "DELETE AS_Lotti_Corpo WHERE CodLotto = @Codice";
		        l_coll.AddCommand(cmd0);
                // Each command gets its own SqlParameter object. ADO.NET does not let one
                // SqlParameter belong to two parameter collections and throws ArgumentException on
                // the second Add.
                SqlCommand cmd1 = new SqlCommand();
			    #region Codice
			    SqlParameter param1;
		        if(_Codice == null)
			    {
				    param1 = new SqlParameter("@Codice", DBNull.Value);
			    }
			    else
			    {
				    param1 = new SqlParameter("@Codice", _Codice);
			    }
			    param0.SqlDbType = SqlDbType.Int;
		        cmd1.Parameters.Add(param1);
		        #endregion
			    cmd1.CommandText = "DELETE AS_DirittiLotti WHERE CodiceLotto = @Codice";
		        l_coll.AddCommand(cmd1);
		        // GetDeleteCommand supplies the header delete, with its own @Codice parameter.
		        SqlCommand cmd = GetDeleteCommand();
	            l_coll.AddCommand(cmd);
	            TnetSql.ExecuteTransaction(l_coll);
	            return 1;
	        }
	        catch
	        {
	            return -1;
	        }
	    }
 
		#endregion
        #region Verifica Ctrl Firma

        /// <summary>
        /// Controlla se i lotti con una certa annualità d'imposta e per una certa ditta dell'impronta informatica siano stati tutti firmati.
        /// Se non tutti i lotti risultano firmati il campo "bTuttiLottiFirmati" sarà false, altrimenti sarà true
        /// </summary>
        public static Boolean ControlloLottiFirmatiPerGenerazZalveNixormatica(int annoFiscale, String codiceDitta, String codAnagrafeDittaImprInf, ref Boolean bTuttiLottiFirmati)
        {
            // Always returns true; the real answer is in bTuttiLottiFirmati, which is reset to
            // false first. The flag becomes true when no lotto of that company, year and code has
            // a Stato other than 'F', and that includes having no lotti at all. Three lotti in
            // states F, F and C leave it false.
            bTuttiLottiFirmati = false;

            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

            //Questi sono i filtri principali del controllo in questione
            query.AddWhereUguale("CodiceDitta", codiceDitta);
            query.AddWhereUguale("AnnoImpostaZalveNix", annoFiscale);
            query.AddWhereDiverso("Stato", "F");
            query.AddWhereUguale("CodiceAnagraficaDittaZalveNix", codAnagrafeDittaImprInf);

            // The collection is only counted; the lotti themselves are not used.
            if (query.GetCollection().Count == 0)
            {
                bTuttiLottiFirmati = true;
                 
            }

            return true;
        }

        /// <summary>
        /// Controlla se ci sono lotti di una determinata ditta con annualità d'imposta
        /// senza ditta dell'impronta informatica associata.
        /// Se non esistono saranno false, altrimenti true
        /// </summary>
        /// <param name="annoFiscale"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="bLottiSenzaAnagraficaDittaEsistenti"></param>
        /// <returns></returns>
        public static Boolean VerificaEsistenzaLottiConCodiceAnagrafeDittaImprInfBlank(int annoFiscale, String codiceDitta, ref Boolean bLottiSenzaAnagraficaDittaEsistenti)
        {
            // Always returns true; the answer is in the ref flag. Blank means equal to the empty
            // string as passed to AddWhereUguale.
            bLottiSenzaAnagraficaDittaEsistenti = false;

            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

            //Questi sono i filtri principali del controllo in questione
            query.AddWhereUguale("CodiceDitta", codiceDitta);
            query.AddWhereUguale("AnnoImpostaZalveNix", annoFiscale);
            query.AddWhereUguale("CodiceAnagraficaDittaZalveNix", "");

            AS_Lotti_Testata_Collection coll = query.GetCollection();

            if (coll != null && coll.Count > 0)
            {
                bLottiSenzaAnagraficaDittaEsistenti = true;
            }

            return true;
        }

        /// <summary>
        /// Ritorna una lista di lotti firmati per una determinata ditta di riferimento, per un'annualità d'imposta specifica
        /// </summary>
        /// <param name="annoFiscale"></param>
        /// <param name="par_CodiceDitta"></param>
        /// <param name="codAnagrafeDittaImprInf"></param>
        /// <returns></returns>
        public static AS_Lotti_Testata_Collection GetListaLottiPerGenerazZalveNixormatica(int annoFiscale, String par_CodiceDitta, String codAnagrafeDittaImprInf)
        {
            // Uses the same company, year and code filters as the check in
            // ControlloLottiFirmatiPerGenerazZalveNixormatica, but returns the signed lotti
            // instead of counting the unsigned ones.
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

            query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            query.AddWhereUguale("Stato", "F");
            query.AddWhereUguale("AnnoImpostaZalveNix", annoFiscale);
            query.AddWhereUguale("CodiceAnagraficaDittaZalveNix", codAnagrafeDittaImprInf);

            return (query.GetCollection());
        }

        /// <summary>
        /// Ritorna la lisga di categorie di lotti di una determinata tipologia di impronta informatica
        /// </summary>
        public static List<int> GetCategorieLottiDiUnaTipologiaZalveNixormatica(int annoImpostaZalveNix, String codiceDitta, 
            String codiceAnagraficaDittaZalveNix, int tipoDocZalveNix)
        {
            // Joins the signed lotti of the given year, company and code to their document type
            // and body rows. It keeps only types whose TipoDocZalveNix equals the argument and
            // returns the distinct categories of those documents. The string parameters are typed
            // VarChar. An empty result gives an empty list; null comes back only when
            // ExecuteReader returns null.
            SqlCommand cmd = new SqlCommand("SELECT DISTINCT CodCategoria \r\n" +
            "            FROM AS_Lotti_Testata AS L_TESTA INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC \r\n" +
            "                    ON L_TESTA.TipoDocumento = TIP_DOC.Codice \r\n" +
            "                JOIN AS_Lotti_Corpo AS L_CORPO \r\n" +
            "                    ON L_TESTA.Codice = L_CORPO.CodLotto \r\n" +
            "            WHERE L_TESTA.AnnoImpostaZalveNix=@AnnoImpostaZalveNix\r\n" +
            "                 AND L_TESTA.CodiceDitta=@CodiceDitta\r\n" +
            "                 AND L_TESTA.Stato='F'\r\n" +
            "                 AND L_TESTA.CodiceAnagraficaDittaZalveNix=@CodiceAnagraficaDittaZalveNix\r\n" +
            "                 AND TIP_DOC.TipoDocZalveNix=@TipoDocZalveNix");
            SqlParameter param1 = new SqlParameter("@AnnoImpostaZalveNix", annoImpostaZalveNix);
            param1.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param1);
            SqlParameter param2 = new SqlParameter("@CodiceDitta", codiceDitta);
            param2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param2);
            SqlParameter param3 = new SqlParameter("@CodiceAnagraficaDittaZalveNix", codiceAnagraficaDittaZalveNix);
            param3.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param3);
            SqlParameter param4 = new SqlParameter("@TipoDocZalveNix", tipoDocZalveNix);
            param4.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param4);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                List<int> lCatLottiFilter = new List<int>();
                foreach (DataRow dr in dt.Rows)
                {
                    lCatLottiFilter.Add(Convert.ToInt32(dr[0]));
                }

                return lCatLottiFilter;
            }
            return null;
        }
        #endregion
       /// <summary>
        /// Verifica se a lotto ci sono file non firmati in categorie digitali 
        /// </summary>
        /// <param name="codLotto"></param>
        /// <param name="Errore"></param>
        /// <param name="bNessunFileInLotto"></param>
        /// <param name="bFileNonFirmatiInLotto"></param>
        /// <returns></returns>
        public static bool CheckFileNonFirmatiLotti(int codLotto, ref String Errore, out bool bNessunFileInLotto, out  bool bFileNonFirmatiInLotto)
        {
            // Returns true when no category in the lotto has a document with FirmaDigitale 'N'.
            // With no body rows at all, it sets bNessunFileInLotto and returns false. At the first
            // category with such a document, it sets bFileNonFirmatiInLotto and returns false
            // without checking the rest. Errore is never written.
            bNessunFileInLotto = false;
            bFileNonFirmatiInLotto = false;
             SqlCommand cmd1 = new SqlCommand("SELECT DISTINCT CodCategoria \r\n" +
            "            FROM AS_Lotti_Corpo " +
            "            WHERE CodLotto =@CodLotto");
            SqlParameter param = new SqlParameter("@CodLotto", codLotto);
            param.SqlDbType = SqlDbType.Int;
            cmd1.Parameters.Add(param);
            DataTable dtCategorie = TnetSql.ExecuteReader(cmd1);
            if (dtCategorie == null || dtCategorie.Rows.Count==0)
            {
                bNessunFileInLotto = true;
                return false;

            }
            foreach (DataRow dr in dtCategorie.Rows)
            {
                // Each category's table name comes from its TestataProspettiva description with
                // the P_ prefix, and is looked up once per distinct category.
                TestataProspettiva prospettiva = TestataProspettiva.GetByPk(dr["CodCategoria"]);
                int codCategoria = Convert.ToInt32(dr["CodCategoria"]);
                String TabellaCat = "[" + Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.Prefisso.P_.ToString() + prospettiva.Descrizione + "]";

                // The table name is built from the category description, and the WHERE clause
                // refers to the same table.
                SqlCommand cmd = new SqlCommand(" SELECT        " + TabellaCat +
       ".IdCampo" +
       "  FROM    [AS_Lotti_Testata] INNER JOIN " + TabellaCat + " ON [AS_Lotti_Testata].[CodiceDitta] = " + TabellaCat + ".[CodiceDitta] " +
       " INNER JOIN    AS_Lotti_Corpo ON [AS_Lotti_Testata].[Codice] = [AS_Lotti_Corpo].CodLotto " +
       " AND " + TabellaCat + ".IdCampo = AS_Lotti_Corpo.CodCampo" +
       " WHERE     " + TabellaCat + ".FirmaDigitale='N' " +
       "   and   (AS_Lotti_Testata.Codice = @codiceLotto) " +
       " AND (AS_Lotti_Corpo.CodCategoria =@codiceCategoria)");
                SqlParameter param1 = new SqlParameter("@codiceLotto", codLotto);
                param1.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(param1);
                SqlParameter param2 = new SqlParameter("@codiceCategoria", codCategoria);
                param2.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(param2);
                // Table rows are matched to the lotto's body rows by IdCampo, and the table row's
                // CodiceDitta must also equal the lotto header's.
                DataTable daticampi = TnetSql.ExecuteReader(cmd);

                // A single matching row is enough to report unsigned files for the lotto.
                if (daticampi != null && daticampi.Rows.Count > 0)
                {
                    bFileNonFirmatiInLotto = true;
                    return false;
                }
            }
            return true;

        }

        /// <summary>
        /// Returns the DataUltimaModifica of the first lotto with this CodDescrittivo. When no row
        /// matches or the value is null, it returns 01/01/1900 parsed with the current culture,
        /// which reads the same whether the culture puts day or month first.
        /// </summary>
        public static DateTime ControlloDataUltimaModifica(object par_CodDescrittivo)
        {            
            AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
            
	        query.AddWhereUguale("CodDescrittivo", par_CodDescrittivo);	        
	        AS_Lotti_Testata_Collection coll = query.GetCollection();
	        
	        if (coll.Count > 0)
	        {
                if (coll[0].DataUltimaModifica.HasValue)
                {
                    return Convert.ToDateTime(coll[0].DataUltimaModifica);
                }
	        }	        
	        return DateTime.Parse("01/01/1900");
        }

		/// <summary>
		/// Table column names as constants. GetOrderBy reads them by reflection, so adding a
		/// constant here makes that name sortable, and every value must be a real column name.
		/// </summary>
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string CodiceDitta = "CodiceDitta";
			public const string CodDescrittivo = "CodDescrittivo";
			public const string TipoDocumento = "TipoDocumento";
			public const string ClasseRaggruppamento = "ClasseRaggruppamento";
			public const string Stato = "Stato";
			public const string DataCreazione = "DataCreazione";
			public const string DataChiusura = "DataChiusura";
			public const string DataFirma = "DataFirma";
			public const string InizioProgressivo = "InizioProgressivo";
			public const string FineProgressivo = "FineProgressivo";
			public const string InizioProgressivoData = "InizioProgressivoData";
			public const string FineProgressivoData = "FineProgressivoData";
			public const string ValoreCampoRottura = "ValoreCampoRottura";
			public const string CodSupportoArchiviazioneMassa = "CodSupportoArchiviazioneMassa";
			public const string Note = "Note";
			public const string ValoreCampoRottura2 = "ValoreCampoRottura2";
			public const string SaltaControlliProgrConAltriLotti = "SaltaControlliProgrConAltriLotti";
			public const string NomeXmlPerInvioAPostel = "NomeXmlPerInvioAPostel";
			public const string RespintoDaPostel = "RespintoDaPostel";
			public const string AnnoImpostaZalveNix = "AnnoImpostaZalveNix";
			public const string CodiceAnagraficaDittaZalveNix = "CodiceAnagraficaDittaZalveNix";
			public const string StatoDocEasy = "StatoDocEasy";
			public const string ScartiDocEasy = "ScartiDocEasy";
			public const string SaltaControlliProgrInLotto = "SaltaControlliProgrInLotto";
			public const string Storicizzato = "Storicizzato";
			public const string CodiceBackup = "CodiceBackup";
			public const string PDV_Codice = "PDV_Codice";
			public const string PDV_VersioneSoftware = "PDV_VersioneSoftware";
			public const string PDV_ProduttoreSoftware = "PDV_ProduttoreSoftware";
			public const string PDV_DataCreazione = "PDV_DataCreazione";
			public const string PDV_Stato = "PDV_Stato";
			public const string PDV_utente = "PDV_utente";
			public const string PDV_Produttore_Nome = "PDV_Produttore_Nome";
			public const string PDV_Produttore_CodFiscale = "PDV_Produttore_CodFiscale";
			public const string PDV_Destinatario_Nome = "PDV_Destinatario_Nome";
			public const string PDV_Destinatario_CodFiscale = "PDV_Destinatario_CodFiscale";
			public const string PDA_Codice = "PDA_Codice";
			public const string PDA_VersioneSoftware = "PDA_VersioneSoftware";
			public const string PDA_ProduttoreSoftware = "PDA_ProduttoreSoftware";
			public const string PDA_DataCreazione = "PDA_DataCreazione";
			public const string PDA_Stato = "PDA_Stato";
			public const string PDA_utente = "PDA_utente";
			public const string PDA_ResponsabileConservazione_Nome = "PDA_ResponsabileConservazione_Nome";
			public const string PDA_PDA_ResponsabileConservazione_CodFiscale = "PDA_PDA_ResponsabileConservazione_CodFiscale";
			public const string SaltaControlliFirmaValida = "SaltaControlliFirmaValida";
			public const string DataUltimaVerificaIntegrita = "DataUltimaVerificaIntegrita";
			public const string DataUltimaModifica = "DataUltimaModifica";
			public const string ID_LavorazioneFenberia = "ID_LavorazioneFenberia";
			public const string StatoFenberia = "StatoFenberia";
			public const string RdVFenberia = "RdVFenberia";
			public const string NomePacchettoVersamentoArancia = "NomePacchettoVersamentoArancia";
			public const string NomeRapportoVersamentoArancia = "NomeRapportoVersamentoArancia";
			public const string StatoArancia = "StatoArancia";
			public const string RdVArancia = "RdVArancia";
			public const string PDA_Versione = "PDA_Versione";
			public const string PDA_ID = "PDA_ID";
			public const string PDA_NomeFilePIndex = "PDA_NomeFilePIndex";
		}
		/// <summary>
		/// Names of the _Str text properties, not of table columns, so they are not in GetOrderBy's
		/// whitelist.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataCreazione_Str = "DataCreazione_Str";
			public const string DataChiusura_Str = "DataChiusura_Str";
			public const string DataFirma_Str = "DataFirma_Str";
			public const string InizioProgressivoData_Str = "InizioProgressivoData_Str";
			public const string FineProgressivoData_Str = "FineProgressivoData_Str";
			public const string PDV_DataCreazione_Str = "PDV_DataCreazione_Str";
			public const string PDA_DataCreazione_Str = "PDA_DataCreazione_Str";
			public const string DataUltimaVerificaIntegrita_Str = "DataUltimaVerificaIntegrita_Str";
			public const string DataUltimaModifica_Str = "DataUltimaModifica_Str";
		}
    }
}
