/*
 * Keeps a log of preservation operations as business objects that mirror the
 * Lanveren.Model.DB.AS_LogConservazione record, and produces a per-category document analysis for
 * one company. The two private mapping methods copy the same nine fields from the class to the DB
 * record and back. Update and Delete start from the class's current properties, while GetByPk and
 * GetAllCollection wrap each record they read in a new instance. The static Insert builds its
 * record directly from its arguments and the framework's current company and login. The analysis
 * runs one SQL batch that loops over categories, fills a temporary table, and returns the summed
 * counts.
 */
using System;
using System.Collections.Generic;
 using System.Linq;
 using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Each property is backed by a private field with no checks, so a maintainer adding a column
    /// must touch the field, the property and both mapping methods.
    /// </summary>
    public class ClsAS_LogConservazione : Cls_Base
    {
        const String NomeClasse = "ClsAS_LogConservazione";

        #region Campi Privati
        /// <summary>
        /// Nullable key, copied by ValorizzaRecord into the record that Update and Delete work on;
        /// the static Insert never reads it.
        /// </summary>
        private int? _LogConservazioneID; 
        private String _Utente; 
        private String _Ditta; 
        private String _DittaZalveNixormatica; 
        private DateTime? _Data; 
        private String _Parametri; 
        private String _Descrizione; 
        private String _Risultato; 
        private String _TipoElaborazione; 
        #endregion

        #region Campi Pubblici
        public int? LogConservazioneID
        {
            get { return _LogConservazioneID; }
            set { _LogConservazioneID = value; }
        }

        public String Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }

        public String Ditta
        {
            get { return _Ditta; }
            set { _Ditta = value; }
        }

        public String DittaZalveNixormatica
        {
            get { return _DittaZalveNixormatica; }
            set { _DittaZalveNixormatica = value; }
        }

        public DateTime? Data
        {
            get { return _Data; }
            set { _Data = value; }
        }

        /// <summary>
        /// String view over the same _Data field as Data: the getter formats it through
        /// TnetConvert.ToDataString and the setter overwrites _Data with
        /// TnetConvert.ToDatetimeOrNull of the text, so setting either property changes both.
        /// </summary>
        public String Data_Str
        {
            get { return TnetConvert.ToDataString(_Data); }
            set { _Data = TnetConvert.ToDatetimeOrNull(value); }
        }

        public String Parametri
        {
            get { return _Parametri; }
            set { _Parametri = value; }
        }

        public String Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        public String Risultato
        {
            get { return _Risultato; }
            set { _Risultato = value; }
        }

        public String TipoElaborazione
        {
            get { return _TipoElaborazione; }
            set { _TipoElaborazione = value; }
        }
        #endregion

        #region Costruttore
        public ClsAS_LogConservazione()
        {

        }

		/// <summary>
		/// Passes the sender on to Cls_Base; the mapping methods use the parameterless constructor
		/// instead, so instances built from DB records carry no sender.
		/// </summary>
		public ClsAS_LogConservazione(object senderPerGestore)
            : base(senderPerGestore)
        {
        }
		#endregion

        #region Metodi

        /// <summary>
        /// Copies all nine properties into a new DB record; the field list must match
        /// ValorizzaClasseByDB, or a value read by GetByPk would be lost on the next Update.
        /// </summary>
        private Lanveren.Model.DB.AS_LogConservazione ValorizzaRecord()
        {
            Lanveren.Model.DB.AS_LogConservazione objDb = new Lanveren.Model.DB.AS_LogConservazione()
            {
				LogConservazioneID= this.LogConservazioneID,
				Utente= this.Utente,
				Ditta= this.Ditta,
				DittaZalveNixormatica= this.DittaZalveNixormatica,
				Data= this.Data,
				Parametri= this.Parametri,
				Descrizione= this.Descrizione,
				Risultato= this.Risultato, 
				TipoElaborazione= this.TipoElaborazione,

            };
            return objDb;
        }

        /// <summary>
        /// Reverse of ValorizzaRecord, used for each record that GetByPk and GetAllCollection
        /// return.
        /// </summary>
        private static ClsAS_LogConservazione ValorizzaClasseByDB(Lanveren.Model.DB.AS_LogConservazione objDb)
        {
            ClsAS_LogConservazione outObj = new ClsAS_LogConservazione()
            {
				LogConservazioneID= objDb.LogConservazioneID,
				Utente= objDb.Utente,
				Ditta= objDb.Ditta,
				DittaZalveNixormatica= objDb.DittaZalveNixormatica,
				Data= objDb.Data,
				Parametri= objDb.Parametri,
				Descrizione= objDb.Descrizione,
				Risultato= objDb.Risultato,
				TipoElaborazione= objDb.TipoElaborazione,

            };
            return outObj;
        }

        /// <summary>
        /// Static, so it ignores any instance state: Ditta and Utente come from ClsFramework, Data
        /// is the current time, and both enums are stored by their member names through ToString.
        /// Any exception, including one from a null Descrizione at the Length check, makes it
        /// return false with no detail for the caller.
        /// </summary>
        public static bool Insert(TipoOperazioneConservazione TipoElaborazione, RisultatoOperazione Risultato, string Parametri, string Descrizione, string DittaZalveNixormatica = "")
        {
            try
            {
                Lanveren.Model.DB.AS_LogConservazione objIns = new Model.DB.AS_LogConservazione
                {
                    Ditta = ClsFramework.CodiceDitta,
                    Utente = ClsFramework.Login,
                    TipoElaborazione = TipoElaborazione.ToString(),
                    Data = DateTime.Now,
                    Risultato = Risultato.ToString(),
                    Parametri = Parametri,
                };

                
                // In databse c'è scritto varchar (500)
                if (Descrizione.Length >= 500)
                {
                    // Keeps the first 500 characters: a 620-character text is cut to 500, and one
                    // of exactly 500 passes through Substring unchanged.
                    Descrizione = Descrizione.Substring(0, 500);
                }
                objIns.Descrizione = Descrizione;

                // When the optional argument is omitted, an empty string is stored rather than
                // null.
                objIns.DittaZalveNixormatica = DittaZalveNixormatica;

                objIns.Insert();

                return true;
            }
            catch (Exception ex)
            {
                var messaggio = "Inserimento non effettuato. Err: '" + ex.ToString() + "'"; ;
                return false;
            }
        }

        /// <summary>
        /// Writes the record built from the current properties; erroreRet is only assigned on
        /// failure, so on success it keeps whatever the caller passed in.
        /// </summary>
        public Boolean Update(ref String erroreRet)
        {
            try
            {
                Lanveren.Model.DB.AS_LogConservazione objUpd = ValorizzaRecord();
                objUpd.Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Deletes using the record built from the current properties, so LogConservazioneID must
        /// already be set. On failure the exception text goes into erroreRet with a prefix, unlike
        /// Update, which passes the raw text.
        /// </summary>
        public Boolean Delete(ref String erroreRet)
        {
            try
            {
                Lanveren.Model.DB.AS_LogConservazione objDel = ValorizzaRecord();
                objDel.Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns null both when no record has that key and when the read throws; only the second
        /// case is reported through ClsException.GestException, so a caller cannot tell the two
        /// apart from the result.
        /// </summary>
        public static ClsAS_LogConservazione GetByPk(int codice)
        {
            try
            {
                Lanveren.Model.DB.AS_LogConservazione objGetByPk = Lanveren.Model.DB.AS_LogConservazione.GetByPk(codice);
                if (objGetByPk != null)
                {
                    return ValorizzaClasseByDB(objGetByPk);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
            }
            return null;
        }

        /// <summary>
        /// A null list from the DB layer yields an empty collection, while an exception yields null
        /// after being reported. TotaleRighePerPaginazione is not set here and stays 0.
        /// </summary>
        public static ClsAS_LogConservazione_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_LogConservazione_Collection objDbList = Lanveren.Model.DB.AS_LogConservazione.GetAllCollection();
                ClsAS_LogConservazione_Collection outListObj = new ClsAS_LogConservazione_Collection();
                if (objDbList != null)
                {
                    foreach (Lanveren.Model.DB.AS_LogConservazione objDb in objDbList)
                    {
                        outListObj.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return outListObj;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
            }
            return null;
        }

        /// <summary>
        /// Builds the analysis in one SQL batch: for each category it inserts six kinds of partial
        /// counts into a temporary table, and then sums them per company, category, document type
        /// and expiry date. Each partial insert fills one count column and leaves the others at 0,
        /// so the final SUM gives each column its own total.
        /// </summary>
        public DataTable GetAnalisiCategorieNumDocumenti(string dittaBf)
        {
            // The cursor reads every TestataProspettiva row. The per-category table name is 'P_'
            // plus its Descrizione, wrapped in QUOTENAME inside the dynamic SQL. The description
            // is inserted as a literal after its quotes are doubled. The six INSERTs have no
            // column list, so each SELECT must keep the temporary table's column order, and the
            // aliases do not matter.
            try
            {
                // The company code is escaped twice because it crosses two literals. For example,
                // O'Neil becomes O''Neil in the outer batch, which sets the value O'Neil; the SQL
                // REPLACE then stores O''Neil in @CodiceDitta, which reads back as O'Neil inside
                // each dynamic statement. The temporary table is dropped first when it still
                // exists in the session.
                var dt = TnetSql.ExecuteReader(@"
IF OBJECT_ID('tempdb..#temp_analisi_documenti') IS NOT NULL
    DROP TABLE #temp_analisi_documenti

CREATE TABLE #temp_analisi_documenti (
    codiceDitta NVARCHAR(15)
    ,codiceCategoria INT
    ,descrizioneCategoria NVARCHAR(50) NULL
    ,tipoDocumentoAssociato NVARCHAR(50) NULL
    ,codiceLotto NVARCHAR(50) NULL
    ,documentiFirmati INT
    ,documentiNonFirmati INT
    ,documentiNonInLotto INT
    ,documentiInLottoAperto INT
    ,documentiInLottoChiusi INT
    ,documentiConservati INT
    ,dataProssimaScadenza DATETIME NULL
	)

DECLARE @Cursor AS CURSOR;
DECLARE @codiceTabella AS INT;
DECLARE @NomeTabellaDb AS VARCHAR(1000);
DECLARE @NomeTabellaDescr AS VARCHAR(1000);
DECLARE @CodiceDitta AS VARCHAR(15);

SET @CodiceDitta = REPLACE('" + (dittaBf ?? "").Replace("'", "''") + @"', '''', '''''') 
SET @Cursor = CURSOR
FOR

SELECT Codice
	,'P_' + [Descrizione] AS TlbCategoria
    ,REPLACE([Descrizione], '''', '''''') AS DescrCategoria
FROM [dbo].[TestataProspettiva]

OPEN @Cursor;

FETCH NEXT
FROM @Cursor
INTO @codiceTabella
    , @NomeTabellaDb
    , @NomeTabellaDescr;

WHILE @@FETCH_STATUS = 0
BEGIN
    BEGIN

    DECLARE @sqlcmd AS VARCHAR(4000);

    --documenti firmati
    SET @sqlcmd = 'insert into #temp_analisi_documenti
        select
            Categoria.CodiceDitta as codiceDitta,
			' + cast(@codiceTabella AS VARCHAR) + ' as codiceCategoria,
			''' + @NomeTabellaDescr + ''' as descrizioneCategoria,
            TipoDocumento.Descrizione as tipoDocumentoAssociato,
			null as codiceLotto,
			count(FirmaDigitale) as documentiFirmati,
			0 as documentiNonFirmati,
			0 as documentiNonInLotto,
			0 as documentiInLottoAperto,
			0 as documentiInLottoChiuso,
			0 as documentiConservati,
			Scadenza.DataMinimaScadenzaCertificato as dataProssimaScadenza
        from ' + QUOTENAME(@NomeTabellaDb) + ' Categoria
            left join AS_CheckScadenzaCertificato Scadenza
                    on Scadenza.CodiceCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
                        and Scadenza.CodiceDitta = Categoria.CodiceDitta
            left join AS_Categorie
				on AS_Categorie.CodCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
			left join AS_TipiDocumento_Testata TipoDocumento
				on AS_Categorie.CodTipoDocumento = TipoDocumento.Codice
        where FirmaDigitale = ''S''
            and Categoria.CodiceDitta = ''' + @CodiceDitta + '''
        group by Categoria.CodiceDitta, TipoDocumento.Descrizione,  Scadenza.DataMinimaScadenzaCertificato'

    EXEC(@sqlcmd);

    --documenti non firmati
    SET @sqlcmd = 'insert into #temp_analisi_documenti
        select
            Categoria.CodiceDitta as codiceDitta,
			' + cast(@codiceTabella AS VARCHAR) + ' as codiceCategoria,
			''' + @NomeTabellaDescr + ''' as descrizioneCategoria,
            TipoDocumento.Descrizione as tipoDocumentoAssociato,
            null as codiceLotto,
			0 as documentiFirmati,
			count(FirmaDigitale) as documentiNonFirmati,
			0 as documentiNonInLotto,
			0 as documentiInLottoAperto,
			0 as documentiInLottoChiuso,
			0 as documentiConservati,
			Scadenza.DataMinimaScadenzaCertificato as dataProssimaScadenza
        from ' + QUOTENAME(@NomeTabellaDb) + ' Categoria
            left join AS_CheckScadenzaCertificato Scadenza
                    on Scadenza.CodiceCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
                        and Scadenza.CodiceDitta = Categoria.CodiceDitta
            left join AS_Categorie
				on AS_Categorie.CodCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
			left join AS_TipiDocumento_Testata TipoDocumento
				on AS_Categorie.CodTipoDocumento = TipoDocumento.Codice
        where FirmaDigitale = ''N''
            and Categoria.CodiceDitta = ''' + @CodiceDitta + '''
        group by Categoria.CodiceDitta, TipoDocumento.Descrizione, Scadenza.DataMinimaScadenzaCertificato'

    EXEC(@sqlcmd);

    --documenti per categoria non in lotto
    SET @sqlcmd = 'insert into #temp_analisi_documenti
        select
            Categoria.CodiceDitta as codiceDitta,
			' + cast(@codiceTabella AS VARCHAR) + ' as codiceCategoria,
			''' + @NomeTabellaDescr + ''' as descrizioneCategoria,
            TipoDocumento.Descrizione as tipoDocumentoAssociato,
			AS_Lotti_Testata.CodDescrittivo as codiceLotto,
			0 as documentiFirmati,
			0 as documentiNonFirmati,
			count(Categoria.IdCampo) as documentiNonInLotto,
			0 as documentiInLottoAperto,
			0 as documentiInLottoChiuso,
			0 as documentiConservati,
			Scadenza.DataMinimaScadenzaCertificato as dataProssimaScadenza
        from ' + QUOTENAME(@NomeTabellaDb) + ' Categoria
            left join(AS_Lotti_Corpo inner join AS_Lotti_Testata on AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice)
                on AS_Lotti_Corpo.CodCampo = Categoria.IdCampo
            left join AS_CheckScadenzaCertificato Scadenza
                on Scadenza.CodiceCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
                    and Scadenza.CodiceDitta = Categoria.CodiceDitta
            left join AS_Categorie
				on AS_Categorie.CodCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
			left join AS_TipiDocumento_Testata TipoDocumento
				on AS_Categorie.CodTipoDocumento = TipoDocumento.Codice
        where AS_Lotti_Corpo.CodLotto is null
            and Categoria.CodiceDitta = ''' + @CodiceDitta + '''
        group by Categoria.CodiceDitta, TipoDocumento.Descrizione, AS_Lotti_Testata.CodDescrittivo, Scadenza.DataMinimaScadenzaCertificato'

    EXEC(@sqlcmd);

    --documenti per categoria in lotto aperti
    SET @sqlcmd = 'insert into #temp_analisi_documenti
        select
            Categoria.CodiceDitta as codiceDitta,
			' + cast(@codiceTabella AS VARCHAR) + ' as codiceCategoria,
			''' + @NomeTabellaDescr + ''' as descrizioneCategoria,
            TipoDocumento.Descrizione as tipoDocumentoAssociato,
            AS_Lotti_Testata.CodDescrittivo as codiceLotto,
			0 as documentiFirmati,
			0 as documentiNonFirmati,
			0 as documentiNonInLotto,
			count(Categoria.IdCampo) as documentiInLottoAperto,
			0 documentiInLottoChiuso,
			0 as documentiConservati,
			Scadenza.DataMinimaScadenzaCertificato as dataProssimaScadenza
        from ' + QUOTENAME(@NomeTabellaDb) + ' Categoria
            left join(AS_Lotti_Corpo inner join AS_Lotti_Testata on AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice)
                on AS_Lotti_Corpo.CodCampo = Categoria.IdCampo
            left join AS_CheckScadenzaCertificato Scadenza
                on Scadenza.CodiceCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
                    and Scadenza.CodiceDitta = Categoria.CodiceDitta
            left join AS_Categorie
				on AS_Categorie.CodCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
			left join AS_TipiDocumento_Testata TipoDocumento
				on AS_Categorie.CodTipoDocumento = TipoDocumento.Codice
        where not AS_Lotti_Corpo.CodLotto is null
            and Categoria.CodiceDitta = ''' + @CodiceDitta + '''
            and AS_Lotti_Testata.Stato <> ''C''
        group by Categoria.CodiceDitta, TipoDocumento.Descrizione, AS_Lotti_Testata.CodDescrittivo, Scadenza.DataMinimaScadenzaCertificato'

    EXEC(@sqlcmd);

    --documenti per categoria in lotto chiusi
    SET @sqlcmd = 'insert into #temp_analisi_documenti
        select
            Categoria.CodiceDitta as codiceDitta,
			' + cast(@codiceTabella AS VARCHAR) + ' as codiceCategoria,
			''' + @NomeTabellaDescr + ''' as descrizioneCategoria,
            TipoDocumento.Descrizione as tipoDocumentoAssociato,
            AS_Lotti_Testata.CodDescrittivo as codiceLotto,
			0 as documentiFirmati,
			0 as documentiNonFirmati,
			0 as documentiNonInLotto,
			0 as documentiInLottoAperto,
			count(Categoria.IdCampo) as documentiInLottoChiuso,
			0 as documentiConservati,
			Scadenza.DataMinimaScadenzaCertificato as dataProssimaScadenza
        from ' + QUOTENAME(@NomeTabellaDb) + ' Categoria
            left join(AS_Lotti_Corpo inner join AS_Lotti_Testata on AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice)
                on AS_Lotti_Corpo.CodCampo = Categoria.IdCampo
            left join AS_CheckScadenzaCertificato Scadenza
                on Scadenza.CodiceCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
                    and Scadenza.CodiceDitta = Categoria.CodiceDitta
            left join AS_Categorie
				on AS_Categorie.CodCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
			left join AS_TipiDocumento_Testata TipoDocumento
				on AS_Categorie.CodTipoDocumento = TipoDocumento.Codice
        where not AS_Lotti_Corpo.CodLotto is null
            and Categoria.CodiceDitta = ''' + @CodiceDitta + '''
            and AS_Lotti_Testata.Stato = ''C''
        group by Categoria.CodiceDitta, TipoDocumento.Descrizione, AS_Lotti_Testata.CodDescrittivo, Scadenza.DataMinimaScadenzaCertificato'

    EXEC(@sqlcmd);
                        
    --documenti per categoria in lotto conservati
    SET @sqlcmd = 'insert into #temp_analisi_documenti
        select
            Categoria.CodiceDitta as codiceDitta,
			' + cast(@codiceTabella AS VARCHAR) + ' as codiceCategoria,
			''' + @NomeTabellaDescr + ''' as descrizioneCategoria,
            TipoDocumento.Descrizione as tipoDocumentoAssociato,
            AS_Lotti_Testata.CodDescrittivo as codiceLotto,
			0 as documentiFirmati,
			0 as documentiNonFirmati,
			0 as documentiNonInLotto,
			0 as documentiInLottoAperto,
			0 as documentiInLottoChiuso,
			count(Categoria.IdCampo) as documentiConservati,
			Scadenza.DataMinimaScadenzaCertificato as dataProssimaScadenza
        from ' + QUOTENAME(@NomeTabellaDb) + ' Categoria
                left join (AS_Lotti_Corpo inner join AS_Lotti_Testata on AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice)
                    on AS_Lotti_Corpo.CodCampo = Categoria.IdCampo
                left join AS_CheckScadenzaCertificato Scadenza
                    on Scadenza.CodiceCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
                        and Scadenza.CodiceDitta = Categoria.CodiceDitta
                left join AS_Categorie
				    on AS_Categorie.CodCategoria = ' + cast(@codiceTabella AS VARCHAR) + '
                left join AS_TipiDocumento_Testata TipoDocumento
				    on AS_Categorie.CodTipoDocumento = TipoDocumento.Codice
        where Not AS_Lotti_Corpo.CodLotto Is Null
            and Categoria.CodiceDitta = ''' + @CodiceDitta + '''
            and (
                (isnull(AS_Lotti_Testata.Stato, '''') = ''F'')
            or (
                upper(isnull(AS_Lotti_Testata.PDV_Stato, '''')) = ''PACCHETTOVERSATO''
                AND upper(isnull(AS_Lotti_Testata.Stato, '''')) = ''C''
                )
            or (
                upper(isnull(AS_Lotti_Testata.StatoFenberia, '''')) = ''ARCHIVIATO''
                AND upper(isnull(AS_Lotti_Testata.Stato, '''')) = ''C''
                )
            or (
                upper(isnull(AS_Lotti_Testata.StatoArancia, '''')) = ''xxx''
                AND upper(isnull(AS_Lotti_Testata.Stato, '''')) = ''C''
                )
            or (
                upper(isnull(AS_Lotti_Testata.StatoDocEasy, '''')) <> ''''
                AND upper(isnull(AS_Lotti_Testata.Stato, '''')) = ''C''
                )
			)
		group by Categoria.CodiceDitta, TipoDocumento.Descrizione, AS_Lotti_Testata.CodDescrittivo, Scadenza.DataMinimaScadenzaCertificato'

    EXEC(@sqlcmd);

END

FETCH NEXT
FROM @Cursor
INTO @codiceTabella
	,@NomeTabellaDb
	,@NomeTabellaDescr;
END
CLOSE @Cursor;

DEALLOCATE @Cursor;
                
SELECT codiceDitta
    ,codiceCategoria
    ,descrizioneCategoria
    ,tipoDocumentoAssociato as descrTipoDocumento
    ,sum(documentiFirmati + documentiNonFirmati) as totale
    ,sum(documentiFirmati) AS documentiFirmati
    ,sum(documentiNonFirmati) AS documentiNonFirmati
    ,sum(documentiNonInLotto) AS documentiNonInLotto
    ,sum(documentiInLottoAperto) AS documentiInLottoAperto
    ,sum(documentiInLottoChiusi) AS documentiInLottoChiusi
    ,sum(documentiConservati) AS documentiConservati
    ,convert(varchar, dataProssimaScadenza, 103) as dataProssimaScadenza
FROM #temp_analisi_documenti
GROUP BY codiceDitta
    ,codiceCategoria
    ,descrizioneCategoria
    ,tipoDocumentoAssociato
    ,convert(varchar, dataProssimaScadenza, 103)
ORDER BY codiceDitta
	,descrizioneCategoria

TRUNCATE TABLE #temp_analisi_documenti");

                // In the final SELECT, totale counts only rows whose FirmaDigitale is 'S' or 'N'.
                // Lot codes are not in the final grouping, so all lots of a category are summed
                // together. Expiry dates are grouped as dd/mm/yyyy text (style 103). A document in
                // a closed lot ('C') that also meets a preserved-status condition is counted in
                // both the closed and the preserved columns. An empty result returns null, just
                // like an error.
                if (dt.Rows.Count > 0)
                    return dt;
            }
            catch (Exception ex)
            {
                // Errors from the batch are reported here and the method then returns null.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAnalisiCategorieNumDocumenti");
            }

            return null;
        }

        #endregion
    }

    /// <summary>
    /// ClsAS_LogConservazione Collection
    /// </summary>
    [Serializable]
    public class ClsAS_LogConservazione_Collection : List<ClsAS_LogConservazione>
    {
        /// <summary>
        /// Backing field for TotaleRighePerPaginazione; it is 0 until a caller sets it, because
        /// nothing shown assigns it.
        /// </summary>
        int _totaleRighePerPaginazione;

        ///Costruttore
        public ClsAS_LogConservazione_Collection()
		{
        }

        /// <summary>
        /// Totale delle righe utilizzate per la paginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
        
    }
}
