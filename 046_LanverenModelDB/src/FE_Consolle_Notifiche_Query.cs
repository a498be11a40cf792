using System;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;

using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Summary description for FE_Consolle_NotificheQuery.
    /// </summary>
    public class FE_Consolle_Notifiche_Query : EntityQuery
    {
        ///<summary>
        ///  Constructor of main class.
        /// </summary>
        public FE_Consolle_Notifiche_Query()
            : base()
        {
            // The inner SELECT is wrapped and aliased with the table name so filters and ordering
            // appended by EntityQuery can refer to FE_Consolle_Notifiche columns as if querying
            // the table directly.
            this.select =
                "SELECT * FROM (SELECT * FROM FE_Consolle_Notifiche) AS FE_Consolle_Notifiche";
            this.selectTop1 =
                    "SELECT Top 1 * FROM (SELECT * FROM FE_Consolle_Notifiche) AS FE_Consolle_Notifiche";

			// controllo del tipo delle colonne 
			EntityQuery_ColumnSqlDbType tempColumnSqldbtype = new EntityQuery_ColumnSqlDbType();
			// Maps each column to its SQL type so filter values get typed parameters; a column
			// missing here has no declared type, so it should be added when the table gains one.
			tempColumnSqldbtype.Add("Id_Notifica", SqlDbType.Int);
			tempColumnSqldbtype.Add("ID_Record", SqlDbType.Int);
			tempColumnSqldbtype.Add("CodiceCategoria", SqlDbType.Int);
			tempColumnSqldbtype.Add("ChiaveRecordCategoria", SqlDbType.Int);
			tempColumnSqldbtype.Add("Tipo", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("DataArrivoMail", SqlDbType.DateTime);
			tempColumnSqldbtype.Add("FileXml", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("TipoPec", SqlDbType.SmallInt);
			tempColumnSqldbtype.Add("Oggetto", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("TipoSDI", SqlDbType.SmallInt);
			tempColumnSqldbtype.Add("Errori", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("U_IdNotifica", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("MessaggeId", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("Obsoleta", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("SyncroPec", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("NomeFileOriginale", SqlDbType.NVarChar);
			tempColumnSqldbtype.Add("FileXML64", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = tempColumnSqldbtype;
        }// costruttore

	 #region metodi

		/// <summary>
		/// Metodo per la restituzione della collection con le righe filtrate
		/// </summary>
		public FE_Consolle_Notifiche_Collection GetCollection()
		{
			return FE_Consolle_Notifiche.GetByDataReader(this.GetSqlCommand());
		} // GetCollection

		/// <summary>
		/// Metodo per la restituzione della collection con le righe filtrate e paginazione dei risultati
		/// </summary>
		/// <param name="numPagina">numero, all'interno della griglia, della pagina da visualizzare</param>
		/// <param name="dimPagina">numero intero che rappresenta la dimensione della pagina</param>
		/// <param name="ordineGriglia">rappresenta l'ordine per cui ordinare i risultati della query</param>
		/// <returns></returns>
		public FE_Consolle_Notifiche_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// Same reader mapping as GetCollection, but the command comes from GetSqlCommandPaged,
			// so only the requested page of rows is returned, ordered by ordineGriglia.
			return FE_Consolle_Notifiche.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

	 #endregion
  

    }// la classe
}// il namespace
