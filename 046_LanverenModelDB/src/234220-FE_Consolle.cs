/*
 * Defines a query type for the FE_Consolle table and a list type that holds its results.
 * FE_Consolle_Query sets its base select texts and a column-to-SqlDbType map in its constructor.
 * Callers can then add range conditions through Between. GetCollection or GetCollectionPaged take
 * the command built by the EntityQuery base and turn its rows into an FE_Consolle_Collection
 * through FE_Consolle.GetByDataReader.
 */
using System.Collections.Generic;
using System.Data;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Collection di FE_Consolle
    /// </summary>
    [System.Serializable()]
    public class FE_Consolle_Collection : List<FE_Consolle>
    {
        /// <summary>
        /// Holds the paging total; nothing in this file sets it, so it stays 0 until a caller
        /// assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public FE_Consolle_Collection() { }

        /// <summary>
        /// Somma dei record paginati
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    public class FE_Consolle_Query : EntityQuery
    {
        public FE_Consolle_Query()
        {
            #region /// Impostazione delle select di default per le query base:
            // Both texts wrap the table in a derived table aliased FE_Consolle, so clauses
            // appended to them can name its columns through that alias.
            select = "SELECT * FROM (SELECT * FROM FE_Consolle) AS FE_Consolle";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Consolle) AS FE_Consolle";
            #endregion

            #region /// Struttura tipi di colonne per le query parametrizzate:
            // Maps column names to SqlDbType for the parameterized queries: 29 columns are listed,
            // with Int for five of them such as ID_Record and IdProvider, DateTime for five such
            // as DataInvioSdi and dataregistrazione, and NVarChar for the rest.
            EntityQuery_ColumnSqlDbType columnSqlDbType = new EntityQuery_ColumnSqlDbType();
            columnSqlDbType.Add("ID_Record", SqlDbType.Int);
            columnSqlDbType.Add("CodiceCategoria", SqlDbType.Int);
            columnSqlDbType.Add("ChiaveRecordCategoria", SqlDbType.Int);
            columnSqlDbType.Add("CodiceDitta", SqlDbType.NVarChar);
            columnSqlDbType.Add("CodiceDittaZalveNixormatica", SqlDbType.NVarChar);
            columnSqlDbType.Add("StatoCodice", SqlDbType.NVarChar);
            columnSqlDbType.Add("StatoSDI", SqlDbType.NVarChar);
            columnSqlDbType.Add("StatoPA", SqlDbType.NVarChar);
            columnSqlDbType.Add("NomeFileOriginale", SqlDbType.NVarChar);
            columnSqlDbType.Add("IdSdi", SqlDbType.NVarChar);
            columnSqlDbType.Add("DataInvioSdi", SqlDbType.DateTime);
            columnSqlDbType.Add("DataPresaInCaricoPA", SqlDbType.DateTime);
            columnSqlDbType.Add("U_MsgIdPec", SqlDbType.NVarChar);
            columnSqlDbType.Add("DataGenerazioneXML", SqlDbType.DateTime);
            columnSqlDbType.Add("Note", SqlDbType.NVarChar);
            columnSqlDbType.Add("DocData", SqlDbType.DateTime);
            columnSqlDbType.Add("DocNum", SqlDbType.NVarChar);
            columnSqlDbType.Add("DocTipo", SqlDbType.NVarChar);
            columnSqlDbType.Add("DocCliente", SqlDbType.NVarChar);
            columnSqlDbType.Add("DocClienteRagioneSociale", SqlDbType.NVarChar);
            columnSqlDbType.Add("DocSerie", SqlDbType.NVarChar);
            columnSqlDbType.Add("LoginModStatoManuale", SqlDbType.NVarChar);
            columnSqlDbType.Add("TipoArchiviazione", SqlDbType.NVarChar);
            columnSqlDbType.Add("StatoDocEasy", SqlDbType.NVarChar);
            columnSqlDbType.Add("IdProvider", SqlDbType.Int);
            columnSqlDbType.Add("NomeFileInvioProvider", SqlDbType.NVarChar);
            columnSqlDbType.Add("dataregistrazione", SqlDbType.DateTime);
            columnSqlDbType.Add("numeroregistrazione", SqlDbType.Int);
            columnSqlDbType.Add("UltimoMessaggioDocEasy", SqlDbType.NVarChar);
            // The map is handed to the base only after every Add, so the base receives the full
            // set of columns at once.
            this.ColumnCollectionSqldbtype = columnSqlDbType;
            #endregion
        }

        public FE_Consolle_Collection GetCollection()
        {
            FE_Consolle_Collection retCollection = FE_Consolle.GetByDataReader(GetSqlCommand());
            return retCollection;
        }

        public FE_Consolle_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Page number, page size and order text go unchanged to GetSqlCommandPaged; this
            // method neither checks them nor sets TotaleRighePerPaginazione itself.
            FE_Consolle_Collection retCollection = FE_Consolle.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
            return retCollection;

        }

        /// <summary>
        /// The range filter of the console (TipoFiltro.Between), called by its name.
        /// </summary>
        public void Between(string campo, object valueDa, object valueA)
        {
            // Passes campo, with valueDa as the lower bound and valueA as the upper bound,
            // unchanged to AddWhereBetween in the base class.
            AddWhereBetween(campo, valueDa, valueA);
        }
    }
}
